Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports NORNERIO.Standard.GIS

''' <summary>
''' Holds one export run's settings, counters and progress dialog; an instance can start a new run
''' only after WorkState is back at NoWork, because StartExport refuses any other state.
''' </summary>
Friend Class clsExport_BirdBase
#Region "Class constants"
    Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
    ''' <summary>
    ''' Shown by StartExport when the counted number of rows is zero, unless Application.TestLauf is
    ''' set.
    ''' </summary>
    Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."
#End Region

#Region "Class variables"
    ''' <summary>
    ''' Created on first use by the Functions property; the observation export takes its base SELECT
    ''' from it and the recovery export takes the age calculation GetLebensjahr.
    ''' </summary>
    Private _Functions As clsBirdBaseFunctions = Nothing

    ''' <summary>
    ''' Backing fields for FileName and GUID_Export; both setters call Value.Trim, so assigning
    ''' Nothing raises a NullReferenceException.
    ''' </summary>
    Private _FileName As String = ""
    Private _GUID_Export As String = ""

    ''' <summary>
    ''' Converter and the two mapping objects are built lazily; the Converter getter reads
    ''' Mapping_BirdBase and Mapping_Euring, so the first access to Converter creates all three,
    ''' with Nothing as the converter's fourth constructor argument.
    ''' </summary>
    Private _Converter As clsConverter_BirdBase = Nothing
    Private _Mapping_BirdBase As clsMapping_BirdBase = Nothing
    Private _Mapping_Euring As clsMapping_EURing = Nothing

    ''' <summary>
    ''' _NumToWork is the row count taken by StartExport and the value the list exports jump
    ''' _NumWorkDone to after writing; _NumWorkDone is reset to 0 by StartExport and advanced once
    ''' per input row by the loop of every DoExport_* method.
    ''' </summary>
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0
#End Region

#Region "Events"
    ''' <summary>
    ''' WorkDone is raised at the end of a successful DoExport_* call, after StopExport;
    ''' WorkCanceled is raised from inside a row loop once the user has confirmed cancellation.
    ''' </summary>
    Public Event WorkDone()
    Public Event WorkCanceled()
#End Region

#Region "Class properties"
    ''' <summary>
    ''' Declared WithEvents so _Progress_CancelClicked receives the dialog's cancel button; it stays
    ''' Nothing when ShowProgress is False, which is why the export loops test it before each
    ''' PerformStep or Value update.
    ''' </summary>
    Private WithEvents _Progress As Standard.Components.Forms.frmProgress

    ''' <summary>
    ''' Lazy accessor: the first read creates the clsBirdBaseFunctions instance, later reads return
    ''' the same one.
    ''' </summary>
    Private ReadOnly Property Functions As clsBirdBaseFunctions
        Get
            If _Functions Is Nothing Then _Functions = New clsBirdBaseFunctions(Application)
            Return _Functions
        End Get
    End Property
    ''' <summary>
    ''' Identifier handed to AddGUIDsDatenToExport together with the exported observation GUIDs at
    ''' the end of DoExport_Beobachtungen; no other export path reads it.
    ''' </summary>
    Public Property GUID_Export As String
        Get
            Return _GUID_Export
        End Get
        Set(ByVal Value As String)
            _GUID_Export = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' Created on first use and passed into the Converter; each mapping object is built once per
    ''' export object.
    ''' </summary>
    Private ReadOnly Property Mapping_BirdBase As clsMapping_BirdBase
        Get
            If _Mapping_BirdBase Is Nothing Then _Mapping_BirdBase = New clsMapping_BirdBase(Application)
            Return _Mapping_BirdBase
        End Get
    End Property
    Private ReadOnly Property Mapping_Euring As clsMapping_EURing
        Get
            If _Mapping_Euring Is Nothing Then _Mapping_Euring = New clsMapping_EURing(Application)
            Return _Mapping_Euring
        End Get
    End Property
    Private ReadOnly Property Converter As clsConverter_BirdBase
        Get
            If _Converter Is Nothing Then _Converter = New clsConverter_BirdBase(Application, Mapping_BirdBase, Mapping_Euring, Nothing)
            Return _Converter
        End Get
    End Property
    ''' <summary>
    ''' Must be assigned before StartExport: Export_Type selects both the counting query and the
    ''' DoExport_* branch, and FileName_Beringungen and FileName_Wiederfunde name the two SDF
    ''' observation files that StopExport(True) also deletes. Left at Nothing, the first Export_Type
    ''' access throws.
    ''' </summary>
    Public Property Properties As clsExport_BirdBase_Properties = Nothing
    ''' <summary>
    ''' Read by StartExport to decide whether a progress dialog is created, so it has to be set
    ''' before that call.
    ''' </summary>
    Public Property ShowProgress As Boolean = True
    ''' <summary>
    ''' Target file for every type except Beobachtungen_SDF and Beobachtungen_SDF_4, which write to
    ''' the two file names held in Properties instead.
    ''' </summary>
    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value.Trim
        End Set
    End Property
    ''' <summary>
    ''' ReadOnly auto-property; the constructor assigns it through the implicit backing field
    ''' _Application that VB provides for such a property.
    ''' </summary>
    Public ReadOnly Property Application As clsApplication = Nothing
    ''' <summary>
    ''' GUIDs of the observations to export; Count feeds NumToWork for the observation types, and
    ''' each string in Querys is spliced into an IN (...) clause, so the observation exports read
    ''' one chunk of GUIDs per query.
    ''' </summary>
    Public Property Observations As clsGUIDCollection = Nothing
    ''' <summary>
    ''' Run state shared between the cancel handler and the export loops: StartExport requires
    ''' NoWork, the cancel handler sets CancelQuestioned, and each export resets it to NoWork on
    ''' completion or cancellation. Only DoExport_Beobachtungen sets InProgress.
    ''' </summary>
    Public Property WorkState As clsEnums.eExportState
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
#End Region

#Region "Class constructor"
    ''' <summary>
    ''' Starts in NoWork with an empty GUID collection bound to the same Application; Properties,
    ''' FileName and the GUIDs still have to be supplied by the caller.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        WorkState = clsEnums.eExportState.NoWork

        _Application = Application

        Observations = New clsGUIDCollection(Me.Application)
    End Sub
#End Region

#Region "Export functions"
    ''' <summary>
    ''' Prepares a run: counts the rows the chosen export will read, rejects an empty run and opens
    ''' the progress dialog. Returns False when a run is already active (WorkState not NoWork) or
    ''' there is nothing to export, and True when DoExport may proceed.
    ''' </summary>
    Public Function StartExport() As Boolean
        If Not WorkState = clsEnums.eExportState.NoWork Then
            Return False
        End If

        ' The filters in these DCount calls repeat the WHERE clauses of the matching DoExport_*
        ' queries, so the progress maximum corresponds to the rows those loops visit; change both
        ' together. An Export_Type not listed here leaves _NumToWork at its previous value.
        Select Case Properties.Export_Type
            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_mit_Bundesland, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_mit_Familienangaben
                ' For observation types the count is the number of selected GUIDs;
                ' DoExport_Beobachtungen in EURING mode later replaces the dialog maximum with its
                ' own count of related records.
                _NumToWork = Observations.Count

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_DBF
                _NumToWork = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblArten", "NOT Art_Kuerzel_BirdBase IS NULL AND Art_Kuerzel_BirdBase <> ''", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_DBF
                ' The Kreis region type is concatenated as its numeric enum value; together with
                ' Flag_Deleted=0 and Flag_BirdBaseRegion=1 this is the filter of the SELECT in
                ' DoExport_Kreise.
                _NumToWork = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblRegionen", "Flag_Deleted=0 AND ID_Regiontyp=" & BaseClasses.clsEnums.eRegionTyp.Kreis & " AND Flag_BirdBaseRegion=1", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF_4, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF_4
                ' Same place filter as the SELECT in DoExport_Orte: undeleted geometry rows whose
                ' GUID_Ort has Ortstyp 28 in tblGeometrieOrtstypen.
                _NumToWork = Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=28)", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, True)

        End Select

        ' A zero count ends the run here, before any file is deleted or created, so an existing
        ' output file survives.
        _NumWorkDone = 0
        If _NumToWork = 0 Then
            ' During a test run the message box is suppressed so no modal dialog blocks, but the
            ' False result is the same.
            If Not Application.TestLauf Then
                Windows.Forms.MessageBox.Show(cMsgNoDataForExport, Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Exclamation)
            End If

            Return False
        End If

        ' The dialog counts from 0 to NumToWork in steps of 1; several DoExport_* methods later
        ' double MaxValue or replace it, because they step twice per row or count different rows.
        If ShowProgress Then
            _Progress = New Standard.Components.Forms.frmProgress(False)
            With _Progress
                .AllowCancel = True
                .Title = Application.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "Daten werden exportiert... Bitte warten..."
                ' Shown with the main window as owner; Refresh and the DoEvents call after the
                ' block paint it before DoExport starts its work.
                .Show(Application.System.MainWindow)
                .Refresh()
            End With
            System.Windows.Forms.Application.DoEvents()
        End If

        Return True
    End Function
    ''' <summary>
    ''' Ends a run: with DeleteFile True it removes FileName and both SDF observation files named in
    ''' Properties, then closes and releases the progress dialog. It returns True in every case and
    ''' leaves WorkState alone; callers reset that themselves.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        If DeleteFile Then
            ' File.Delete is tried first; if the file still exists afterwards,
            ' FileSystem.DeleteFile from Microsoft.VisualBasic.FileIO makes a second attempt.
            If File.Exists(_FileName) Then
                File.Delete(_FileName)
                If File.Exists(_FileName) Then FileSystem.DeleteFile(_FileName)
            End If

            ' Properties is dereferenced here without a check, so it must be set even for types
            ' that only use FileName.
            If File.Exists(Properties.FileName_Beringungen) Then
                File.Delete(Properties.FileName_Beringungen)
                If File.Exists(Properties.FileName_Beringungen) Then FileSystem.DeleteFile(Properties.FileName_Beringungen)
            End If

            If File.Exists(Properties.FileName_Wiederfunde) Then
                File.Delete(Properties.FileName_Wiederfunde)
                If File.Exists(Properties.FileName_Wiederfunde) Then FileSystem.DeleteFile(Properties.FileName_Wiederfunde)
            End If
        End If

        ' The null-conditional call tolerates a run without dialog; clearing the field lets a
        ' later StartExport create a fresh one.
        _Progress?.CloseProgress()
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()

        Return True
    End Function
    ''' <summary>
    ''' Runs the export chosen by Properties.Export_Type after a successful StartExport. A False
    ''' result from the chosen method, whether from a failed query, a target file that could not be
    ''' removed or a user cancellation, leads to StopExport(True), which deletes the partial output.
    ''' An exception from a DoExport_* method propagates out of DoExport without passing through
    ''' StopExport.
    ''' </summary>
    Public Function DoExport() As Boolean
        Dim Ret_Val As Boolean

        Select Case Properties.Export_Type
            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_DBF
                Ret_Val = DoExport_Arten()

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_DBF
                Ret_Val = DoExport_Kreise()

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF_4, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF_4
                Ret_Val = DoExport_Orte()

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_Wiederfunde_mit_Beringungsdaten
                Ret_Val = DoExport_Beobachtungen_Dataset_Wiederfund_mit_Beringungsdaten()

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_mit_Bundesland
                Ret_Val = DoExport_Beobachtungen_Dataset_Bundesland()

            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_Excel_mit_Familienangaben
                Ret_Val = DoExport_Beobachtungen_Dataset_Familienangaben()

            ' Every other type ends up here, including Beobachtungen_SDF, Beobachtungen_SDF_4 and
            ' Beobachtungen_EURING_2000_Plus, which DoExport_Beobachtungen tells apart itself.
            Case Else
                Ret_Val = DoExport_Beobachtungen()

        End Select

        ' On False the output files are deleted and the dialog closed; on True the export method
        ' has already called StopExport itself.
        If Not Ret_Val Then
            StopExport(True)

            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Builds the place list: loads every undeleted place of Ortstyp 28, derives district codes,
    ''' degree-minute coordinates and a search string for each, collects them in an in-memory table,
    ''' and writes that table either as DBF (Orte_DBF, Orte_DBF_4) or as fixed-width lines
    ''' (Orte_SDF, Orte_SDF_4). The _4 variants widen the place name from 22 to 40 characters and,
    ''' for SDF, put the numeric place ID in front.
    ''' </summary>
    Private Function DoExport_Orte() As Boolean
        ' These names are the column names of DT_Orte and therefore of the DBF fields;
        ' DictFieldLengths uses the same constants, so a renamed constant changes table and widths
        ' together.
        Const cMapFieldname_ID As String = "ID"
        Const cMapFieldname_Ort As String = "ORT"
        Const cMapFieldname_Geheim As String = "GEHEIM"
        Const cMapFieldname_Laen As String = "LAEN"
        Const cMapFieldname_Breit As String = "BREIT"
        Const cMapFieldname_Krs As String = "KRS"
        Const cMapFieldname_KrsNrNeu As String = "KRSNRNEU"
        Const cMapFieldname_Suchen As String = "SUCHEN"
        Const cMapFieldname_Marke As String = "MARKE"
        Const cMapFieldname_Zusatz1 As String = "ZUSATZ1"
        Const cMapFieldname_Zusatz2 As String = "ZUSATZ2"
        Const cMapFieldname_Zusatz3 As String = "ZUSATZ3"
        Const cMapFieldname_Zusid As String = "ZUSID"
        Const cMapFieldname_Breitgrad As String = "BREITGRAD"
        Const cMapFieldname_Breitmin As String = "BREITMIN"
        Const cMapFieldname_Breitsek As String = "BREITSEK"
        Const cMapFieldname_Breitrich As String = "BREITRICH"
        Const cMapFieldname_Langgrad As String = "LANGGRAD"
        Const cMapFieldname_Langmin As String = "LANGMIN"
        Const cMapFieldname_Langsek As String = "LANGSEK"
        Const cMapFieldname_Langrich As String = "LANGRICH"
        Const cMapFieldname_Mapname As String = "MAPNAME"
        Const cMapFieldname_Entfernung As String = "ENTFERNUNG"
        Const cMapFieldname_Richtung As String = "RICHTUNG"
        Const cMapFieldname_NeuNutz As String = "ORNEUNUTZ"
        Const cMapFieldname_NeuDatu As String = "ORNEUDATU"
        Const cMapFieldname_NeuZeit As String = "ORNEUZEIT"
        Const cMapFieldname_AenNutz As String = "ORAENNUTZ"
        Const cMapFieldname_AenDatu As String = "ORAENDATU"
        Const cMapFieldname_AenZeit As String = "ORAENZEIT"

        ' SB_SQL is reused as a general text buffer: first for the place query, then for each
        ' row's search string, then for each output line of the SDF file.
        Dim SB_SQL As New StringBuilder
        Dim SB_Tmp As New StringBuilder


        Dim ORDS_Orte As DataSet
        Dim MappingRegionen As clsMappingRegionen = Nothing

        Dim DT_Orte As DataTable = Nothing
        ' Maps DBF field names to character widths for DataTableToDBFFile; Dictionary.Add throws
        ' on a duplicate key, so each name may be added only once.
        Dim DictFieldLengths As New Dictionary(Of String, Integer)
        Dim Regionen As List(Of clsRegionMappingDaten) = Nothing

        Dim DROut As DataRow = Nothing
        Dim DBFFile As StreamWriter = Nothing

        Dim CaptionText As String = ""
        Dim KreisNeu As String = ""
        Dim KreisAlt As String = ""
        Dim xKoordinates As Double = 0.0
        Dim xGrad, xMinute, xSekunde As Integer
        Dim WorkCounter As Integer = 0

        Try
            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF_4, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF_4
                    ' An existing target is deleted first; if it is still present afterwards the
                    ' method returns False, and DoExport's StopExport(True) makes another deletion
                    ' attempt.
                    If File.Exists(FileName) Then File.Delete(FileName)
                    If File.Exists(FileName) Then Return False
                    ' Doubled because each row can advance the dialog twice: once while the table
                    ' is built and once in the SDF write loop; in the DBF case DataTableToDBFFile
                    ' is handed _Progress instead.
                    If _Progress IsNot Nothing Then _Progress.MaxValue = _Progress.MaxValue * 2
            End Select
            MappingRegionen = New clsMappingRegionen(Application)

            ' Selects the same place set StartExport counted; the aliases fix the column names the
            ' loop reads.
            SB_SQL.Append("SELECT GUID_Ort AS GUID_Ort, ID_Ort AS ID_Ort, Ortsbezeichnung AS Ortsbezeichnung, xWGS84 As xWGS84, yWGS84 AS yWGS84 FROM tblGeometrie ")
            SB_SQL.Append("WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort From tblGeometrieOrtstypen WHERE ID_Ortstyp=28)")
            ORDS_Orte = Application.Database.GetDataset(SB_SQL.ToString)
            If ORDS_Orte Is Nothing Then
                Return False
            End If
            If ORDS_Orte.Tables(0) Is Nothing Then
                Return False
            End If

            ' Only ID, ORT, GEHEIM, LAEN, BREIT, KRS, KRSNRNEU, SUCHEN and MARKE receive values
            ' below; the other columns stay DBNull in every row but remain part of the table and
            ' so of a DBF file.
            DT_Orte = New DataTable
            With DT_Orte
                .Columns.Add(New DataColumn(cMapFieldname_ID, Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn(cMapFieldname_Ort, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Geheim, Type.GetType("System.Boolean")))
                .Columns.Add(New DataColumn(cMapFieldname_Laen, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Breit, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Krs, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_KrsNrNeu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Suchen, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Marke, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Zusatz1, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Zusatz2, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Zusatz3, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Zusid, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Breitgrad, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Breitmin, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Breitsek, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Breitrich, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Langgrad, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Langmin, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Langsek, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Langrich, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Mapname, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Entfernung, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Richtung, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuNutz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuDatu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuZeit, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenNutz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenDatu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenZeit, Type.GetType("System.String")))
            End With

            ' ORT width depends on the format generation: 22 characters for Orte_SDF and Orte_DBF,
            ' 40 for the _4 types. Only these four types reach this method, so ORT always gets an
            ' entry.
            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF
                    DictFieldLengths.Add(cMapFieldname_Ort, 22)
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF_4, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF_4
                    DictFieldLengths.Add(cMapFieldname_Ort, 40)
            End Select
            ' Widths shared by both generations; the SDF writer below passes the same numbers to
            ' SetLineText, so a change here needs the matching change there.
            DictFieldLengths.Add(cMapFieldname_Laen, 7)
            DictFieldLengths.Add(cMapFieldname_Breit, 6)
            DictFieldLengths.Add(cMapFieldname_Krs, 4)
            DictFieldLengths.Add(cMapFieldname_KrsNrNeu, 4)
            DictFieldLengths.Add(cMapFieldname_Suchen, 70)
            DictFieldLengths.Add(cMapFieldname_Marke, 1)
            DictFieldLengths.Add(cMapFieldname_Zusatz1, 22)
            DictFieldLengths.Add(cMapFieldname_Zusatz2, 22)
            DictFieldLengths.Add(cMapFieldname_Zusatz3, 22)
            DictFieldLengths.Add(cMapFieldname_Zusid, 3)
            DictFieldLengths.Add(cMapFieldname_Breitgrad, 2)
            DictFieldLengths.Add(cMapFieldname_Breitmin, 2)
            DictFieldLengths.Add(cMapFieldname_Breitsek, 2)
            DictFieldLengths.Add(cMapFieldname_Breitrich, 1)
            DictFieldLengths.Add(cMapFieldname_Langgrad, 3)
            DictFieldLengths.Add(cMapFieldname_Langmin, 2)
            DictFieldLengths.Add(cMapFieldname_Langsek, 2)
            DictFieldLengths.Add(cMapFieldname_Langrich, 1)
            DictFieldLengths.Add(cMapFieldname_Mapname, 30)
            DictFieldLengths.Add(cMapFieldname_Entfernung, 2)
            DictFieldLengths.Add(cMapFieldname_Richtung, 2)
            DictFieldLengths.Add(cMapFieldname_NeuNutz, 8)
            DictFieldLengths.Add(cMapFieldname_NeuDatu, 10)
            DictFieldLengths.Add(cMapFieldname_NeuZeit, 8)
            DictFieldLengths.Add(cMapFieldname_AenNutz, 8)
            DictFieldLengths.Add(cMapFieldname_AenDatu, 10)
            DictFieldLengths.Add(cMapFieldname_AenZeit, 8)

            ' One output row per place; cancellation is checked before any work on the row, so a
            ' cancelled run stops between rows.
            For Each DRIn As DataRow In ORDS_Orte.Tables(0).Rows
                ' Set by _Progress_CancelClicked during one of the DoEvents calls; returning False
                ' makes DoExport delete the target file through StopExport(True).
                If WorkState = clsEnums.eExportState.CancelQuestioned Then
                    WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False
                End If

                ' CaptionText is reused to hold the place GUID that GetMappingRegionen receives.
                CaptionText = NZ(DRIn("GUID_Ort"), "").ToString
                SB_SQL.Clear()
                SB_Tmp.Clear()
                KreisNeu = ""
                KreisAlt = ""
                ' Regions mapped to this place; the two passes below pick district codes from
                ' them.
                Regionen = MappingRegionen.GetMappingRegionen(CaptionText, "", False)
                ' First pass over Kreis entries: the first valid one becomes the new code
                ' (KRSNRNEU), the first invalid one the old code (KRS); later entries of the same
                ' validity are ignored.
                For Each MapRegion As clsRegionMappingDaten In Regionen
                    Select Case MapRegion.ID_Regiontyp
                        Case BaseClasses.clsEnums.eRegionTyp.Kreis
                            If MapRegion.IsValid Then
                                If KreisNeu.Trim = "" Then KreisNeu = MapRegion.Kuerzel
                            Else
                                If KreisAlt.Trim = "" Then KreisAlt = MapRegion.Kuerzel
                            End If
                    End Select
                Next
                ' Second pass over EuringRegion entries fills only what the Kreis pass left empty.
                ' Example: a place with one valid Kreis K1 and one invalid EuringRegion E9 gets
                ' KRSNRNEU K1 and KRS E9.
                For Each MapRegion As clsRegionMappingDaten In Regionen
                    Select Case MapRegion.ID_Regiontyp
                        Case BaseClasses.clsEnums.eRegionTyp.EuringRegion
                            If MapRegion.IsValid Then
                                If KreisNeu.Trim = "" Then KreisNeu = MapRegion.Kuerzel
                            Else
                                If KreisAlt.Trim = "" Then KreisAlt = MapRegion.Kuerzel
                            End If
                    End Select
                Next

                DROut = DT_Orte.NewRow
                With DROut
                    ' NZ supplies 0 for a NULL ID so the Int32 column accepts it.
                    .Item(cMapFieldname_ID) = NZ(DRIn("ID_Ort"), 0)
                    .Item(cMapFieldname_Ort) = NZ(DRIn("Ortsbezeichnung"), "").ToString.Trim.ToUpper
                    ' The search string starts with the trimmed, upper-cased place name;
                    ' coordinates and district codes follow below, each followed by a space.
                    SB_SQL.Append(NZ(DRIn("Ortsbezeichnung"), "").ToString.Trim.ToUpper & " ")
                    .Item(cMapFieldname_Geheim) = False
                    ' CDbl_DE converts the stored longitude; Dezimalgrad2Grad_ex fills xGrad,
                    ' xMinute and xSekunde, of which only degrees and minutes are used here.
                    xKoordinates = CDbl_DE(NZ(DRIn("xWGS84"), 0))
                    Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(xKoordinates, xGrad, xMinute, xSekunde, 0D)
                    ' LAEN is assembled from degrees (SetLineText width 3, fill character 0), a
                    ' dot, minutes (width 2, fill 0) and a hemisphere letter, which adds up to the
                    ' 7 characters reserved for LAEN. The letter depends on the sign of the
                    ' decimal value: negative gives W, zero or positive gives E.
                    SB_Tmp.Append(SetLineText(CInt(Math.Floor(xGrad)), 3, True, "0"))
                    SB_Tmp.Append(".")
                    SB_Tmp.Append(SetLineText(xMinute, 2, True, "0"))
                    SB_Tmp.Append(IIf(xKoordinates < 0, "W", "E"))
                    .Item(cMapFieldname_Laen) = SB_Tmp.ToString
                    SB_SQL.Append(SB_Tmp.ToString & " ")
                    SB_Tmp.Clear()
                    ' Latitude follows the same pattern with two-digit degrees, giving the 6
                    ' characters reserved for BREIT; negative values get S, all others N.
                    xKoordinates = CDbl_DE(NZ(DRIn("yWGS84"), 0))
                    Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(xKoordinates, xGrad, xMinute, xSekunde, 0D)
                    SB_Tmp.Append(SetLineText(CInt(Math.Floor(xGrad)), 2, True, "0"))
                    SB_Tmp.Append(".")
                    SB_Tmp.Append(SetLineText(xMinute, 2, True, "0"))
                    SB_Tmp.Append(IIf(xKoordinates < 0, "S", "N"))
                    .Item(cMapFieldname_Breit) = SB_Tmp.ToString
                    SB_SQL.Append(SB_Tmp.ToString & " ")
                    ' KRS receives the old (invalid) code and KRSNRNEU the new (valid) one; either
                    ' is empty when no matching region exists.
                    .Item(cMapFieldname_Krs) = KreisAlt
                    .Item(cMapFieldname_KrsNrNeu) = KreisNeu
                    SB_SQL.Append(KreisNeu & " ")
                    SB_SQL.Append("alt: " & KreisAlt & " ")
                    ' Search string layout: name, LAEN, BREIT, new code, then the label alt: and
                    ' the old code, each separated by a space; the alt: label is present even when
                    ' the old code is empty.
                    .Item(cMapFieldname_Suchen) = SB_SQL.ToString
                    ' MARKE is set to J for every place; the SDF writer writes a literal J in this
                    ' position as well.
                    .Item(cMapFieldname_Marke) = "J"

                End With

                DT_Orte.Rows.Add(DROut)

                ' Counts the build phase; WorkCounter > 10 means DoEvents runs on every 11th row
                ' (the counter reaches 11, triggers it and restarts at 0), which keeps the dialog
                ' responsive and lets a cancel click be processed.
                _NumWorkDone += 1
                If _Progress IsNot Nothing Then _Progress?.PerformStep()
                WorkCounter += 1
                If WorkCounter > 10 Then
                    System.Windows.Forms.Application.DoEvents()
                    WorkCounter = 0
                End If
            Next

            ' Write phase; the table is complete at this point and cancellation is no longer
            ' checked.
            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_DBF_4
                    If _Progress IsNot Nothing Then
                        _Progress.InfoText = "DBF-Datei wird geschrieben... Bitte warten..."
                        _Progress.Refresh()
                    End If
                    ' DataTableToDBFFile is handed the table, the field-width dictionary and the
                    ' progress dialog.
                    Application.NetObjects.Access.DataTableToDBFFile(DT_Orte, FileName, Nothing, DictFieldLengths, _Progress, Nothing)
                    ' Afterwards the counter is set straight to _NumToWork and the dialog value to
                    ' the same number, regardless of what the writing steps added.
                    _NumWorkDone = _NumToWork
                    If _Progress IsNot Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF_4
                    ' StreamWriter(path) writes UTF-8 without a byte order mark, unlike the
                    ' ISO-8859-1 writers in DoExport_Beobachtungen.
                    DBFFile = New StreamWriter(FileName)
                    ' For Each reuses DROut as loop variable and reads the rows back in insertion
                    ' order.
                    For Each DROut In DT_Orte.Rows
                        SB_SQL.Clear()
                        Select Case Properties.Export_Type
                            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF
                                ' Orte_SDF lines start with the 22-character name; Orte_SDF_4
                                ' lines start with a 9-character ID followed by the 40-character
                                ' name.
                                SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Ort), 22, False, " "))
                            Case BaseClasses.clsEnums.eExport_BirdBase_Type.Orte_SDF_4
                                SB_SQL.Append(SetLineText(DROut.Item("ID"), 9, False, " "))
                                SB_SQL.Append(SetLineText(DROut.Item("ORT"), 40, False, " "))
                        End Select
                        SB_SQL.Append("F")
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Laen), 7, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Breit), 6, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Krs), 4, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_KrsNrNeu), 4, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Suchen), 70, False, " "))
                        SB_SQL.Append(SetLineText("J", 1, False, " "))
                        DBFFile.WriteLine(SB_SQL.ToString)

                        _NumWorkDone += 1
                        If _Progress IsNot Nothing Then _Progress?.PerformStep()
                    Next
                    ' Closed here so the file is complete before StopExport runs; the Finally
                    ' block disposes the writer again, which a closed StreamWriter tolerates.
                    DBFFile.Close()

                    _NumWorkDone = _NumToWork
                    If _Progress IsNot Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
            End Select


            ' Success tail shared by the DoExport_* methods: close the dialog without deleting
            ' files, reset WorkState, then notify listeners.
            StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True
        Catch ex As Exception
            ' Wraps any failure with the method name as message and the original exception as
            ' InnerException.
            Throw New Exception("DoExport_Orte war nicht erfolgreich.", ex)
        Finally
            ' Runs on every exit, including the early Return False paths and cancellation, and
            ' releases the writer, the table and the region mapper.
            If DBFFile IsNot Nothing Then
                DBFFile.Dispose()
                DBFFile = Nothing
            End If

            If DT_Orte IsNot Nothing Then
                DT_Orte.Dispose()
                DT_Orte = Nothing
            End If

            If MappingRegionen IsNot Nothing Then
                MappingRegionen.Dispose()
                MappingRegionen = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds the district list from undeleted tblRegionen rows of type Kreis with
    ''' Flag_BirdBaseRegion set: each row gets its code, a name block with an (A) marker for valid
    ''' districts, the Land and Bundesland entries found among its parent regions, and a search
    ''' string. The table is then written as DBF (Kreise_DBF) or as fixed-width lines (Kreise_SDF).
    ''' </summary>
    Private Function DoExport_Kreise() As Boolean
        Const cMapFieldname_Kreis As String = "KRKREIS"
        Const cMapFieldname_Kreisname As String = "KRNAME"
        Const cMapFieldname_Kreisland As String = "KRLAND"
        Const cMapFieldname_Kreisstaat As String = "KRSTAAT"
        Const cMapFieldname_Suchen As String = "SUCHEN"
        Const cMapFieldname_Marke As String = "MARKE"
        Const cMapFieldname_NeuNutz As String = "KRNEUNUTZ"
        Const cMapFieldname_NeuDatu As String = "KRNEUDATU"
        Const cMapFieldname_NeuZeit As String = "KRNEUZEIT"
        Const cMapFieldname_AenNutz As String = "KRAENNUTZ"
        Const cMapFieldname_AenDatu As String = "KRAENDATU"
        Const cMapFieldname_AenZeit As String = "KRAENZEIT"

        Dim SB_SQL As New StringBuilder

        Dim KreisDS As DataSet
        Dim DT_Kreise As DataTable = Nothing
        Dim DictFieldLengths As New Dictionary(Of String, Integer)
        Dim DROut As DataRow = Nothing
        Dim Region As String
        Dim RegionsdatenListe As List(Of BaseClasses.clsFunctions.udtRegionsdatenSimple)
        Dim TextWriter As StreamWriter = Nothing

        Dim OutText As String = ""
        Dim WorkCounter As Integer = 0

        Try
            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_DBF
                    If File.Exists(FileName) Then File.Delete(FileName)
                    If File.Exists(FileName) Then Return False
                    ' Doubled for the same reason as in DoExport_Orte: one step per row while
                    ' building and one while writing.
                    If _Progress IsNot Nothing Then _Progress.MaxValue = _Progress.MaxValue * 2
            End Select

            ' Same filter as the DCount in StartExport; Flag_Valid decides the (A) marker below.
            SB_SQL.Append("SELECT GUID_Region AS GUID_Region, Region AS Region, Kuerzel AS Kuerzel, Flag_Valid AS Flag_Valid FROM tblRegionen ")
            SB_SQL.Append("WHERE Flag_Deleted=0 AND ID_Regiontyp=" & BaseClasses.clsEnums.eRegionTyp.Kreis & " AND Flag_BirdBaseRegion=1")
            KreisDS = Application.Database.GetDataset(SB_SQL.ToString)
            If KreisDS Is Nothing Then
                Return False
            End If
            If KreisDS.Tables(0) Is Nothing Then
                Return False
            End If

            ' All columns are strings; only KRKREIS, KRNAME, KRLAND, KRSTAAT, SUCHEN and MARKE get
            ' values, the remaining six stay DBNull.
            DT_Kreise = New DataTable
            With DT_Kreise
                .Columns.Add(New DataColumn(cMapFieldname_Kreis, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Kreisname, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Kreisland, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Kreisstaat, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Suchen, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_Marke, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuNutz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuDatu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuZeit, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenNutz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenDatu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenZeit, Type.GetType("System.String")))
            End With
            ' KRNAME is 29 wide: a 26-character name block plus the 3-character (A) marker
            ' appended below.
            DictFieldLengths.Add(cMapFieldname_Kreis, 4)
            DictFieldLengths.Add(cMapFieldname_Kreisname, 29)
            DictFieldLengths.Add(cMapFieldname_Kreisland, 20)
            DictFieldLengths.Add(cMapFieldname_Kreisstaat, 20)
            DictFieldLengths.Add(cMapFieldname_Suchen, 70)
            DictFieldLengths.Add(cMapFieldname_Marke, 1)
            DictFieldLengths.Add(cMapFieldname_NeuNutz, 8)
            DictFieldLengths.Add(cMapFieldname_NeuDatu, 10)
            DictFieldLengths.Add(cMapFieldname_NeuZeit, 8)
            DictFieldLengths.Add(cMapFieldname_AenNutz, 8)
            DictFieldLengths.Add(cMapFieldname_AenDatu, 10)
            DictFieldLengths.Add(cMapFieldname_AenZeit, 8)

            For Each DRIn As DataRow In KreisDS.Tables(0).Rows
                If WorkState = clsEnums.eExportState.CancelQuestioned Then
                    WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False
                End If

                ' Parent regions of this district; the two loops below scan the returned list for
                ' Land and Bundesland entries.
                Region = NZ(DRIn("GUID_Region"), "").ToString
                RegionsdatenListe = Application.NetObjects.Functions.GetAllParentsRegionenListData(Region, Application, True, False, True)

                SB_SQL.Clear()
                DROut = DT_Kreise.NewRow
                With DROut
                    .Item(cMapFieldname_Kreis) = NZ(DRIn("Kuerzel"), "")
                    SB_SQL.Append(NZ(DRIn("Kuerzel"), "") & " ")
                    ' The unpadded name goes into the search string; KRNAME gets the name passed
                    ' through SetLineText with width 26, then (A) when Flag_Valid is set, which
                    ' together fill the 29 characters reserved for KRNAME.
                    OutText = NZ(DRIn("Region"), "")
                    SB_SQL.Append(OutText & " ")
                    OutText = SetLineText(OutText, 26, False, " ")
                    ' NZ turns a NULL Flag_Valid into 0, which CBool reads as False, so such a
                    ' district gets no marker.
                    If CBool(NZ(DRIn("Flag_Valid"), 0)) Then
                        OutText &= "(A)"
                    End If
                    .Item(cMapFieldname_Kreisname) = OutText

                    ' KRSTAAT is overwritten by each Land entry met until one named Deutschland
                    ' (compared trimmed and lower-cased) is found; only that one is added to the
                    ' search string and ends the loop. Without such an entry KRSTAAT keeps the
                    ' last Land seen and the search string gets no Land.
                    For Each rd As BaseClasses.clsFunctions.udtRegionsdatenSimple In RegionsdatenListe
                        If rd.ID_Regiontyp = BaseClasses.clsEnums.eRegionTyp.Land Then
                            .Item(cMapFieldname_Kreisstaat) = rd.Region
                            If Not rd.Region.ToLower.Trim = "Deutschland".ToLower.Trim Then Continue For

                            SB_SQL.Append(rd.Region & " ")
                            Exit For
                        End If
                    Next
                    ' Only the first Bundesland parent is used, both for KRLAND and for the search
                    ' string.
                    For Each rd As BaseClasses.clsFunctions.udtRegionsdatenSimple In RegionsdatenListe
                        If rd.ID_Regiontyp = BaseClasses.clsEnums.eRegionTyp.Bundesland Then
                            .Item(cMapFieldname_Kreisland) = rd.Region
                            SB_SQL.Append(rd.Region & " ")
                            Exit For

                        End If
                    Next
                    ' Search string order: code, name, Deutschland if found, Bundesland, each
                    ' followed by a space.
                    .Item(cMapFieldname_Suchen) = SB_SQL.ToString
                    .Item(cMapFieldname_Marke) = "J"

                End With

                DT_Kreise.Rows.Add(DROut)

                _NumWorkDone += 1
                If _Progress IsNot Nothing Then _Progress?.PerformStep()
                WorkCounter += 1
                If WorkCounter > 10 Then
                    System.Windows.Forms.Application.DoEvents()
                    WorkCounter = 0
                End If
            Next

            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_DBF
                    If _Progress IsNot Nothing Then
                        _Progress.InfoText = "DBF-Datei wird geschrieben... Bitte warten..."
                        _Progress.Refresh()
                    End If
                    Application.NetObjects.Access.DataTableToDBFFile(DT_Kreise, FileName, Nothing, DictFieldLengths, _Progress, Nothing)
                    _NumWorkDone = _NumToWork
                    If _Progress IsNot Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Kreise_SDF
                    ' Default UTF-8 writer, as in the place export.
                    TextWriter = New StreamWriter(FileName)
                    For Each DROut In DT_Kreise.Rows
                        SB_SQL.Clear()
                        ' Field order and widths 4, 29, 20, 20, 70 plus the literal J give 144
                        ' characters per line and follow the DBF widths above.
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Kreis), 4, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Kreisname), 29, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Kreisland), 20, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Kreisstaat), 20, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_Suchen), 70, False, " "))
                        SB_SQL.Append(SetLineText("J", 1, False, " "))
                        TextWriter.WriteLine(SB_SQL.ToString)

                        _NumWorkDone += 1
                        If _Progress IsNot Nothing Then _Progress?.PerformStep()
                    Next
                    TextWriter.Close()

                    _NumWorkDone = _NumToWork
                    If _Progress IsNot Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
            End Select

            StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True
        Catch ex As Exception
            Throw New Exception("DoExport_Kreise war nicht erfolgreich.", ex)
        Finally
            If TextWriter IsNot Nothing Then
                TextWriter.Dispose()
                TextWriter = Nothing
            End If

            If DT_Kreise IsNot Nothing Then
                DT_Kreise.Dispose()
                DT_Kreise = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds the species list from tblArten rows with a non-empty Art_Kuerzel_BirdBase, joined to
    ''' tblArtenMemos for synonyms, plus four numeric values taken from tblArtenDetails. Output is a
    ''' DBF file (Arten_DBF) or fixed-width lines (Arten_SDF).
    ''' </summary>
    Private Function DoExport_Arten() As Boolean
        Const cMapFieldname_Markierung As String = "ARMARKE"
        Const cMapFieldname_RoteListe As String = "ARROTLIST"
        Const cMapFieldname_ArtKurz As String = "ARART"
        Const cMapFieldname_ArtName As String = "ARNAME"
        Const cMapFieldname_ArtLatein As String = "ARLATEIN"
        Const cMapFieldname_ArtSuchen As String = "SUCHEN"
        Const cMapFieldname_EurIA As String = "AREURIA"
        Const cMapFieldname_EurIN As String = "AREURIN"
        Const cMapFieldname_ArtGMin As String = "ARGMIN"
        Const cMapFieldname_ArtGMax As String = "ARGMAX"
        Const cMapFieldname_ArtFMin As String = "ARFMIN"
        Const cMapFieldname_ArtFMax As String = "ARFMAX"
        Const cMapFieldname_NeuNutz As String = "ARNEUNUTZ"
        Const cMapFieldname_NeuDatu As String = "ARNEUDATU"
        Const cMapFieldname_NeuZeit As String = "ARNEUZEIT"
        Const cMapFieldname_AenNutz As String = "ARAENNUTZ"
        Const cMapFieldname_AenDatu As String = "ARAENDATU"
        Const cMapFieldname_AenZeit As String = "ARAENZEIT"
        ' ID_Referenz values in tblArtenDetails whose Wert_String feeds ARGMIN, ARGMAX, ARFMIN and
        ' ARFMAX respectively.
        Const cMapID_Gmin As Integer = 74
        Const cMapID_Gmax As Integer = 75
        Const cMapID_Fmin As Integer = 76
        Const cMapID_Fmax As Integer = 77

        Dim SB_SQL As New StringBuilder

        Dim DTArten As DataTable = Nothing
        Dim DTDetails As DataTable = Nothing
        Dim DT_Arten As DataTable = Nothing
        Dim DictFieldLengths As New Dictionary(Of String, Integer)
        Dim TextWriter As StreamWriter = Nothing
        Dim DetailRows() As DataRow = Nothing
        Dim DROut As DataRow = Nothing

        Dim OutText As String = ""
        Dim IntValue As Integer = 0
        Dim WorkCounter As Integer = 0

        Try
            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_DBF
                    If File.Exists(FileName) Then File.Delete(FileName)
                    If File.Exists(FileName) Then Return False
                    If _Progress IsNot Nothing Then _Progress.MaxValue = _Progress.MaxValue * 2
            End Select

            ' INNER JOIN with tblArtenMemos, so only species that also have a memo row appear;
            ' column RL20016 is read under the alias RoteListe.
            SB_SQL.Append("SELECT tblArten.ID_Art AS ID_Art, Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich,")
            SB_SQL.Append("Art_BirdBase AS Art_BirdBase,RL20016 AS RoteListe, Euring AS Euring, tblArtenMemos.Synonyme AS Synonyme ")
            SB_SQL.Append("FROM tblArten ")
            SB_SQL.Append("INNER JOIN tblArtenMemos ON tblArten.ID_Art=tblArtenMemos.ID_Art ")
            SB_SQL.Append("WHERE NOT tblArten.Art_Kuerzel_BirdBase IS NULL AND tblArten.Art_Kuerzel_BirdBase <> ''")
            ' Tables(0) is taken directly from the GetDataset result.
            DTArten = Application.Database.GetDataset(SB_SQL.ToString).Tables(0)
            If DTArten Is Nothing Then
                Return False
            End If

            SB_SQL.Clear()
            ' All detail rows of the exported species are loaded in one query and filtered in
            ' memory per species with DataTable.Select instead of one query per species.
            SB_SQL.Append("SELECT * FROM tblArtenDetails ")
            SB_SQL.Append("WHERE ID_Art IN (SELECT ID_Art FROM tblArten WHERE NOT tblArten.Art_Kuerzel_BirdBase IS NULL AND tblArten.Art_Kuerzel_BirdBase <> '') ")
            DTDetails = Application.Database.GetDataset(SB_SQL.ToString).Tables(0)
            If DTDetails Is Nothing Then
                Return False
            End If

            DT_Arten = New DataTable
            With DT_Arten
                .Columns.Add(New DataColumn(cMapFieldname_Markierung, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_RoteListe, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtKurz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtName, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtLatein, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtSuchen, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_EurIA, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_EurIN, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtGMin, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtGMax, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtFMin, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_ArtFMax, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuNutz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuDatu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_NeuZeit, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenNutz, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenDatu, Type.GetType("System.String")))
                .Columns.Add(New DataColumn(cMapFieldname_AenZeit, Type.GetType("System.String")))
            End With
            DictFieldLengths.Add(cMapFieldname_Markierung, 1)
            DictFieldLengths.Add(cMapFieldname_RoteListe, 1)
            DictFieldLengths.Add(cMapFieldname_ArtKurz, 7)
            DictFieldLengths.Add(cMapFieldname_ArtName, 28)
            DictFieldLengths.Add(cMapFieldname_ArtLatein, 35)
            DictFieldLengths.Add(cMapFieldname_ArtSuchen, 70)
            DictFieldLengths.Add(cMapFieldname_EurIA, 4)
            DictFieldLengths.Add(cMapFieldname_EurIN, 5)
            DictFieldLengths.Add(cMapFieldname_ArtGMin, 5)
            DictFieldLengths.Add(cMapFieldname_ArtGMax, 5)
            DictFieldLengths.Add(cMapFieldname_ArtFMin, 3)
            DictFieldLengths.Add(cMapFieldname_ArtFMax, 3)
            DictFieldLengths.Add(cMapFieldname_NeuNutz, 8)
            DictFieldLengths.Add(cMapFieldname_NeuDatu, 10)
            DictFieldLengths.Add(cMapFieldname_NeuZeit, 8)
            DictFieldLengths.Add(cMapFieldname_AenNutz, 8)
            DictFieldLengths.Add(cMapFieldname_AenDatu, 10)
            DictFieldLengths.Add(cMapFieldname_AenZeit, 8)

            For Each DRIn As DataRow In DTArten.Rows
                If WorkState = clsEnums.eExportState.CancelQuestioned Then
                    WorkState = clsEnums.eExportState.NoWork
                    RaiseEvent WorkCanceled()

                    Return False
                End If

                DROut = DT_Arten.NewRow
                With DROut
                    ' ARMARKE is J for every species.
                    .Item(cMapFieldname_Markierung) = "J"
                    ' RoteListe only becomes a flag: any non-empty value gives J, NULL or empty
                    ' gives an empty string.
                    .Item(cMapFieldname_RoteListe) = IIf(NZ(DRIn("RoteListe"), "") <> "", "J", "")
                    ' The code is trimmed and upper-cased for ARART; the SDF writer uses this
                    ' column as its first field.
                    .Item(cMapFieldname_ArtKurz) = NZ(DRIn("Art_Kuerzel_BirdBase"), "").ToString.Trim.ToUpper
                    .Item(cMapFieldname_ArtName) = NZ(DRIn("Art_Deutsch"), "")
                    ' ARLATEIN prefers Art_BirdBase and falls back to Art_Wissenschaftlich when
                    ' that is blank.
                    OutText = NZ(DRIn("Art_BirdBase"), "")
                    If OutText.Trim = "" Then OutText = NZ(DRIn("Art_Wissenschaftlich"), "")
                    .Item(cMapFieldname_ArtLatein) = OutText
                    ' Search string: code, German name, Art_BirdBase and scientific name, each
                    ' appended only if non-empty and not already contained as a case-sensitive
                    ' substring of what was collected. Example: when Art_BirdBase equals
                    ' Art_Wissenschaftlich the scientific name appears once. The first check
                    ' always passes because the buffer was just cleared.
                    SB_SQL.Clear()
                    If NZ(DRIn("Art_Kuerzel_BirdBase"), "") <> "" And Not SB_SQL.ToString.Contains(CStr(NZ(DRIn("Art_Kuerzel_BirdBase"), ""))) Then SB_SQL.Append(NZ(DRIn("Art_Kuerzel_BirdBase"), "").ToString.Trim.ToUpper & " ")
                    If NZ(DRIn("Art_Deutsch"), "") <> "" And Not SB_SQL.ToString.Contains(CStr(NZ(DRIn("Art_Deutsch"), ""))) Then SB_SQL.Append(NZ(DRIn("Art_Deutsch"), "") & " ")
                    If NZ(DRIn("Art_BirdBase"), "") <> "" And Not SB_SQL.ToString.Contains(CStr(NZ(DRIn("Art_BirdBase"), ""))) Then SB_SQL.Append(NZ(DRIn("Art_BirdBase"), "") & " ")
                    If NZ(DRIn("Art_Wissenschaftlich"), "") <> "" And Not SB_SQL.ToString.Contains(CStr(NZ(DRIn("Art_Wissenschaftlich"), ""))) Then SB_SQL.Append(NZ(DRIn("Art_Wissenschaftlich"), "") & " ")
                    ' Synonyms are stored separated by the bar character; the bars become spaces
                    ' and the whole list is appended without the duplicate check.
                    If NZ(DRIn("Synonyme"), "") <> "" Then
                        SB_SQL.Append(NZ(DRIn("Synonyme").ToString.Replace("|", " "), "") & " ")
                    End If
                    .Item(cMapFieldname_ArtSuchen) = SB_SQL.ToString
                    ' AREURIN takes the Euring value, 0 when NULL; AREURIA receives no value here,
                    ' and the SDF writer puts a fixed 0000 in its position.
                    .Item(cMapFieldname_EurIN) = NZ(DRIn("Euring"), 0)
                    ' Example filter: for ID_Art 17 the ARGMIN lookup becomes ID_Art=17 AND
                    ' ID_Referenz=74. Only the first matching row is used, and a Wert_String that
                    ' IsNumber rejects leaves the column DBNull.
                    DetailRows = DTDetails.Select("ID_Art=" & NZ(DRIn("ID_Art"), 0) & " AND ID_Referenz=" & cMapID_Gmin)
                    If DetailRows.Length > 0 Then
                        OutText = NZ(DetailRows(0).Item("Wert_String"), "")
                        If IsNumber(OutText) Then
                            IntValue = CInt(OutText)
                            .Item(cMapFieldname_ArtGMin) = IntValue
                        End If
                    End If
                    DetailRows = DTDetails.Select("ID_Art=" & NZ(DRIn("ID_Art"), 0) & " AND ID_Referenz=" & cMapID_Gmax)
                    If DetailRows.Length > 0 Then
                        OutText = NZ(DetailRows(0).Item("Wert_String"), "")
                        If IsNumber(OutText) Then
                            IntValue = CInt(OutText)
                            .Item(cMapFieldname_ArtGMax) = IntValue
                        End If
                    End If
                    DetailRows = DTDetails.Select("ID_Art=" & NZ(DRIn("ID_Art"), 0) & " AND ID_Referenz=" & cMapID_Fmin)
                    If DetailRows.Length > 0 Then
                        OutText = NZ(DetailRows(0).Item("Wert_String"), "")
                        If IsNumber(OutText) Then
                            IntValue = CInt(OutText)
                            .Item(cMapFieldname_ArtFMin) = IntValue
                        End If
                    End If
                    DetailRows = DTDetails.Select("ID_Art=" & NZ(DRIn("ID_Art"), 0) & " AND ID_Referenz=" & cMapID_Fmax)
                    If DetailRows.Length > 0 Then
                        OutText = NZ(DetailRows(0).Item("Wert_String"), "")
                        If IsNumber(OutText) Then
                            IntValue = CInt(OutText)
                            .Item(cMapFieldname_ArtFMax) = IntValue
                        End If
                    End If
                End With

                DT_Arten.Rows.Add(DROut)

                ' Same build-phase progress and DoEvents cadence as in the place export.
                _NumWorkDone += 1
                If _Progress IsNot Nothing Then _Progress?.PerformStep()
                WorkCounter += 1
                If WorkCounter > 10 Then
                    System.Windows.Forms.Application.DoEvents()
                    WorkCounter = 0
                End If
            Next

            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_DBF
                    If _Progress IsNot Nothing Then
                        _Progress.InfoText = "DBF-Datei wird geschrieben... Bitte warten..."
                        _Progress.Refresh()
                    End If
                    ' As in the other list exports, the table, the width dictionary and the dialog
                    ' are handed to DataTableToDBFFile.
                    Application.NetObjects.Access.DataTableToDBFFile(DT_Arten, FileName, Nothing, DictFieldLengths, _Progress, Nothing)
                    _NumWorkDone = _NumToWork
                    If _Progress IsNot Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Arten_SDF
                    TextWriter = New StreamWriter(FileName)
                    For Each DROut In DT_Arten.Rows
                        SB_SQL.Clear()
                        ' From the SetLineText widths a line has 7+28+35+4+5+5+5+3+3 = 95
                        ' characters; the four detail values fall back to 0 when their column is
                        ' DBNull.
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_ArtKurz), 7, False, " ")).ToString.Trim.ToUpper()
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_ArtName), 28, False, " "))
                        SB_SQL.Append(SetLineText(DROut.Item(cMapFieldname_ArtLatein), 35, False, " "))
                        ' The AREURIA position is written as a fixed 0000.
                        SB_SQL.Append(SetLineText("0000", 4, False, " "))
                        ' Only AREURIN is passed True and the fill character 0; the other fields
                        ' use False and a space.
                        SB_SQL.Append(SetLineText(NZ(DROut.Item(cMapFieldname_EurIN), "0"), 5, True, "0"))
                        SB_SQL.Append(SetLineText(NZ(DROut.Item(cMapFieldname_ArtGMin), "0"), 5, False, " "))
                        SB_SQL.Append(SetLineText(NZ(DROut.Item(cMapFieldname_ArtGMax), "0"), 5, False, " "))
                        SB_SQL.Append(SetLineText(NZ(DROut.Item(cMapFieldname_ArtFMin), "0"), 3, False, " "))
                        SB_SQL.Append(SetLineText(NZ(DROut.Item(cMapFieldname_ArtFMax), "0"), 3, False, " "))
                        TextWriter.WriteLine(SB_SQL.ToString)

                        _NumWorkDone += 1
                        ' The null-conditional call alone guards the dialog here, with the same
                        ' effect as the explicit checks elsewhere.
                        _Progress?.PerformStep()
                    Next
                    TextWriter.Close()

                    _NumWorkDone = _NumToWork
                    If _Progress IsNot Nothing Then
                        _Progress.Value = _NumWorkDone
                        System.Windows.Forms.Application.DoEvents()
                    End If
            End Select


            StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True
        Catch ex As Exception
            Throw New Exception("DoExport_Arten war nicht erfolgreich.", ex)
        Finally
            If TextWriter IsNot Nothing Then
                TextWriter.Dispose()
                TextWriter = Nothing
            End If

            If DT_Arten IsNot Nothing Then
                DT_Arten.Dispose()
                DT_Arten = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Normalises a degree/minute/second value from Dezimalgrad2Grad_ex by rounding on the fourth
    ''' component and carrying overflow upward. Example: 52, 59, 59 with Millisekunde 45 becomes 52,
    ''' 59, 60, then 52, 60, 0, then 53, 0, 0. Each check runs once, so one carry per unit is
    ''' handled.
    ''' </summary>
    Private Sub CheckKoordinates(ByRef Grad As Integer, ByRef Minute As Integer, ByRef Sekunde As Integer, ByRef Millisekunde As Integer)
        ' Above 29 the second is rounded up and Millisekunde cleared; at 29 or below the second
        ' stays as it is.
        If Millisekunde > 29 Then
            Sekunde += 1
            Millisekunde = 0
        End If

        If Sekunde > 59 Then
            Minute += 1
            Sekunde = 0
        End If

        ' A minute overflow changes the degree by one: a Grad greater than 0 is incremented, any
        ' other value is decremented, so 0 becomes -1.
        If Minute > 59 Then
            If Grad > 0 Then
                Grad += 1
            Else
                Grad -= 1
            End If
            Minute = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds an Excel sheet listing, for each selected observation that is linked to exactly one
    ''' nest, the ring labels of the other birds of that nest grouped into Partner, Eltern, Kinder
    ''' and Nestgeschwister. Observations without any such relative produce no row.
    ''' </summary>
    Private Function DoExport_Beobachtungen_Dataset_Familienangaben() As Boolean
        Dim SB_SQL As New StringBuilder

        Dim DataTable As DataTable = Nothing
        Dim DataSet As DataSet = Nothing
        Dim QueryDataset As DataSet = Nothing
        Dim BeobachtungenRows() As DataRow

        Dim DataRowIn As DataRow
        Dim DataRowOut As DataRow
        Dim CaptionText As String = ""
        Dim SQLBeobachtungNest As String = ""
        Dim OutText As String = ""
        Dim Zentrale As String = ""
        Dim Ringserie As String = ""
        Dim Ringnummer As String = ""
        Dim Ringnummer_Out As String = ""
        Dim Koordinaten As String = ""
        Dim GUID_Nest As String = ""
        Dim GUID_Daten As String = ""
        Dim WorkCounter As Integer = 0

        Dim Verweistyp As BaseClasses.clsEnums.eVerweisTyp = 0
        Dim Verweistyp_Fremd As BaseClasses.clsEnums.eVerweisTyp = 0

        ' One set per relationship, cleared for each observation; SortedSet drops duplicate ring
        ' labels and yields them sorted when they are joined.
        Dim T_EinerVon1Ust_Partner As New SortedSet(Of String)
        Dim T_EinerVon2Ust_Eltern As New SortedSet(Of String)
        Dim T_ZweierVon1Ust_Kinder As New SortedSet(Of String)
        Dim T_ZweierVon2Ust_Nestgeschwister As New SortedSet(Of String)

        Try
            'DS-Daten
            If File.Exists(FileName) Then File.Delete(FileName)
            ' If the old workbook cannot be removed the method returns False, which makes DoExport
            ' call StopExport(True).
            If File.Exists(FileName) Then Return False

            ' Output columns of the sheet; rows are only added for observations with at least one
            ' relative.
            DataTable = New DataTable
            With DataTable
                .Columns.Add(New DataColumn("Ringnummer", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Fundtyp", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Datum", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Monat", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("Jahr", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Partner", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Eltern", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Kinder", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Nestgeschwister", Type.GetType("System.String")))
            End With

            SB_SQL.Clear()
            ' Base SELECT without WHERE; each chunk appends its own WHERE tblDaten.GUID_Daten IN
            ' (...).
            SB_SQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer, tblDaten.ID_FundTyp AS ID_Fundtyp, tblDaten.RingnummerText AS RNText, tblDaten.ID_Qualitaet AS ID_Qualitaet, ")
            SB_SQL.Append("tblArten.Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_German AS Art_German, tblArten.Art_BirdBase AS Art_BirdBase, ")
            SB_SQL.Append("tblDaten.Datum AS Datum, tblDaten.ID_Alter AS ID_Alter, ")
            SB_SQL.Append("tblUserRefList.ItemValue AS Fundtyp ")
            SB_SQL.Append("FROM tblDaten ")
            SB_SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            SB_SQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
            SB_SQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDaten.ID_FundTyp = tblUserRefList.ID_URef ")
            ' CaptionText is reused to hold the base observation query.
            CaptionText = SB_SQL.ToString
            SB_SQL.Clear()
            ' Nest-link query template: all link rows of every nest that contains at least one
            ' observation of the chunk, each with the ring fields of the linked observation.
            ' #GUIDDATENSQL# is replaced per chunk with a WHERE on GUID_Daten.
            SB_SQL.Append("SELECT tblNestVerweise.GUID_Nest AS GUID_Nest, tblNestVerweise.GUID_Daten AS GUID_Daten, tblNestVerweise.ID_Verweistyp AS ID_Verweistyp, tblNestVerweise.Zentrale AS Zentrale, tblNestVerweise.Ringserie AS Ringserie, tblNestVerweise.Ringnummer AS Ringnummer, ")
            SB_SQL.Append("tblDaten.Zentrale AS Zentrale_Daten, tblDaten.Ringserie AS Ringserie_Daten, tblDaten.Ringnummer AS Ringnummer_Daten ")
            SB_SQL.Append("FROM tblNestVerweise LEFT OUTER JOIN tblDaten ON tblNestVerweise.GUID_Daten = tblDaten.GUID_Daten ")
            SB_SQL.Append("WHERE tblNestVerweise.GUID_Nest IN (SELECT DISTINCT GUID_Nest FROM tblNestVerweise #GUIDDATENSQL#)")
            SQLBeobachtungNest = SB_SQL.ToString

            ' Each entry of Observations.Querys is a GUID list for one IN clause; chunks without
            ' observations or without any nest link are skipped entirely.
            For Each GUIDDatenSQL As String In Observations.Querys
                DataSet = Application.Database.GetDataset(CaptionText & " WHERE tblDaten.GUID_Daten IN (" & GUIDDatenSQL & ")")
                If DataSet Is Nothing Then Continue For
                If DataSet.Tables(0).Rows.Count = 0 Then Continue For
                QueryDataset = Application.Database.GetDataset(SQLBeobachtungNest.Replace("#GUIDDATENSQL#", " WHERE GUID_Daten IN (" & GUIDDatenSQL & ")"))
                If QueryDataset Is Nothing Then Continue For
                If QueryDataset.Tables(0).Rows.Count = 0 Then Continue For
                For Each DataRowIn In DataSet.Tables(0).Rows
                    If WorkState = clsEnums.eExportState.CancelQuestioned Then
                        WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()

                        Return False
                    End If

                    ' Progress advances before the quality filter, so skipped rows still count.
                    _NumWorkDone += 1
                    If _Progress IsNot Nothing Then _Progress?.PerformStep()
                    WorkCounter += 1
                    If WorkCounter > 10 Then
                        System.Windows.Forms.Application.DoEvents()
                        WorkCounter = 0
                    End If

                    ' Observations with ID_Qualitaet 3 are left out, as in the other observation
                    ' exports.
                    Select Case NZ(DataRowIn.Item("ID_Qualitaet"), 0)
                        Case 3
                            Continue For
                    End Select

                    Zentrale = CStr(NZ(DataRowIn.Item("Zentrale"), ""))
                    Ringserie = CStr(NZ(DataRowIn.Item("Ringserie"), ""))
                    Ringnummer = CStr(NZ(DataRowIn.Item("Ringnummer"), ""))
                    ' Ring label of the observation itself: series values k.a. and r.u. (any case,
                    ' trimmed) count as empty. Example: Zentrale ABC, Ringserie K.A. and
                    ' Ringnummer 12345 give ABC 12345; with series X they give ABC X 12345.
                    If Ringserie.Trim.ToLower = "k.a." Then Ringserie = ""
                    If Ringserie.Trim.ToLower = "r.u." Then Ringserie = ""
                    If Ringserie.Trim = "" Then
                        Ringnummer_Out = String.Concat(Zentrale, " ", Ringnummer).Trim
                    Else
                        Ringnummer_Out = String.Concat(Zentrale, " ", Ringserie, " ", Ringnummer).Trim
                    End If

                    GUID_Daten = NZ(DataRowIn.Item("GUID_Daten"), "").ToString
                    ' The GUID is formatted with FormatGUID_DataTable for the current DBMS before
                    ' it goes into the Select filter on the in-memory link table.
                    BeobachtungenRows = QueryDataset.Tables(0).Select("GUID_Daten='" & FormatGUID_DataTable(GUID_Daten, Application.Database.DBMS) & "'")
                    ' The observation's own link row must be unique; an observation linked to no
                    ' nest or to several nests is not exported.
                    If Not BeobachtungenRows.Count = 1 Then Continue For
                    GUID_Nest = NZ(BeobachtungenRows(0).Item("GUID_Nest"), "").ToString
                    ' This Verweistyp is the observation's own role in the nest and decides the
                    ' relationship chosen below.
                    Verweistyp = CInt(NZ(BeobachtungenRows(0).Item("ID_Verweistyp"), 0))
                    ' A GUID_Nest that reads as the text NULL or is blank ends processing of this
                    ' observation.
                    If GUID_Nest.Trim.ToUpper = "NULL" Then Continue For
                    If GUID_Nest.Trim = "" Then Continue For
                    ' All link rows of that nest, the observation's own row included; GUID_Equal
                    ' skips it in the loop.
                    BeobachtungenRows = QueryDataset.Tables(0).Select("GUID_Nest='" & FormatGUID_DataTable(GUID_Nest, Application.Database.DBMS) & "'")
                    If BeobachtungenRows.Count = 0 Then Continue For

                    T_EinerVon2Ust_Eltern.Clear()
                    T_ZweierVon1Ust_Kinder.Clear()
                    T_ZweierVon2Ust_Nestgeschwister.Clear()
                    T_EinerVon1Ust_Partner.Clear()

                    For Each BeobachtungenRow As DataRow In BeobachtungenRows
                        If GUID_Equal(NZ(BeobachtungenRow.Item("GUID_Daten"), "").ToString, NZ(DataRowIn.Item("GUID_Daten"), "").ToString) Then Continue For

                        ' Koordinaten receives the relative's ring label, built by the same rule
                        ' as above; the fields of the linked tblDaten row (aliases ending in
                        ' _Daten) are tried first.
                        Zentrale = CStr(NZ(BeobachtungenRow.Item("Zentrale_Daten"), ""))
                        Ringserie = CStr(NZ(BeobachtungenRow.Item("Ringserie_Daten"), ""))
                        Ringnummer = CStr(NZ(BeobachtungenRow.Item("Ringnummer_Daten"), ""))
                        If Ringserie.Trim.ToLower = "k.a." Then Ringserie = ""
                        If Ringserie.Trim.ToLower = "r.u." Then Ringserie = ""
                        If Ringserie.Trim = "" Then
                            Koordinaten = String.Concat(Zentrale, " ", Ringnummer).Trim
                        Else
                            Koordinaten = String.Concat(Zentrale, " ", Ringserie, " ", Ringnummer).Trim
                        End If

                        ' If the link has no linked observation or that observation has no ring
                        ' fields, the ring fields stored on the link row itself are used.
                        If Koordinaten.Trim = "" Then
                            Zentrale = CStr(NZ(BeobachtungenRow.Item("Zentrale"), ""))
                            Ringserie = CStr(NZ(BeobachtungenRow.Item("Ringserie"), ""))
                            Ringnummer = CStr(NZ(BeobachtungenRow.Item("Ringnummer"), ""))
                            If Ringserie.Trim.ToLower = "k.a." Then Ringserie = ""
                            If Ringserie.Trim.ToLower = "r.u." Then Ringserie = ""
                            If Ringserie.Trim = "" Then
                                Koordinaten = String.Concat(Zentrale, " ", Ringnummer).Trim
                            Else
                                Koordinaten = String.Concat(Zentrale, " ", Ringserie, " ", Ringnummer).Trim
                            End If
                        End If

                        ' Relatives without any ring label are not listed.
                        If Koordinaten.Trim = "" Then Continue For

                        Verweistyp_Fremd = CInt(NZ(BeobachtungenRow.Item("ID_Verweistyp"), 0))
                        ' Relationship from the pair (own Verweistyp, relative's Verweistyp):
                        ' Altvogel/Altvogel gives Partner, Altvogel/Jungvogel gives Kinder,
                        ' Jungvogel/Altvogel gives Eltern, Jungvogel/Jungvogel gives
                        ' Nestgeschwister. Any other value falls through and is not listed.
                        Select Case Verweistyp
                            Case BaseClasses.clsEnums.eVerweisTyp.Altvogel
                                Select Case Verweistyp_Fremd
                                    Case BaseClasses.clsEnums.eVerweisTyp.Altvogel
                                        T_EinerVon1Ust_Partner.Add(Koordinaten)
                                    Case BaseClasses.clsEnums.eVerweisTyp.Jungvogel
                                        T_ZweierVon1Ust_Kinder.Add(Koordinaten)
                                End Select
                            Case BaseClasses.clsEnums.eVerweisTyp.Jungvogel
                                Select Case Verweistyp_Fremd
                                    Case BaseClasses.clsEnums.eVerweisTyp.Altvogel
                                        T_EinerVon2Ust_Eltern.Add(Koordinaten)
                                    Case BaseClasses.clsEnums.eVerweisTyp.Jungvogel
                                        T_ZweierVon2Ust_Nestgeschwister.Add(Koordinaten)
                                End Select
                        End Select
                    Next

                    ' No relative in any of the four sets: no output row.
                    If T_EinerVon1Ust_Partner.Count + T_ZweierVon1Ust_Kinder.Count + T_EinerVon2Ust_Eltern.Count + T_ZweierVon2Ust_Nestgeschwister.Count = 0 Then Continue For

                    DataRowOut = DataTable.NewRow
                    With DataRowOut
                        ' Ringnummer_Out still holds the observation's own label; Zentrale,
                        ' Ringserie and Ringnummer were overwritten inside the relative loop and
                        ' are not used here.
                        .Item("Ringnummer") = Ringnummer_Out
                        ' A NULL date leaves Datum, Monat and Jahr empty; otherwise Datum is
                        ' written as dd.MM.yyyy text and month and year as numbers.
                        If Not DataRowIn("Datum") Is DBNull.Value Then
                            .Item("Datum") = CDate(DataRowIn("Datum")).ToString("dd.MM.yyyy")
                            .Item("Monat") = CDate(DataRowIn("Datum")).Month
                            .Item("Jahr") = CDate(DataRowIn("Datum")).Year
                        End If
                        ' The German name prefers Art_German over Art_Deutsch, the scientific name
                        ' prefers Art_BirdBase over Art_Wissenschaftlich; both are trimmed.
                        OutText = CStr(NZ(DataRowIn.Item("Art_German"), ""))
                        If OutText.Trim = "" Then OutText = CStr(NZ(DataRowIn.Item("Art_Deutsch"), ""))
                        .Item("Art_Deutsch") = OutText.Trim
                        OutText = CStr(NZ(DataRowIn.Item("Art_BirdBase"), ""))
                        If OutText.Trim = "" Then OutText = CStr(NZ(DataRowIn.Item("Art_Wissenschaftlich"), ""))
                        .Item("Art_Wissenschaftlich") = OutText.Trim
                        .Item("Fundtyp") = NZ(DataRowIn.Item("Fundtyp"), "")

                        ' Each set is joined with a comma and a space in sorted order, for example
                        ' ABC 1, ABC 2; an empty set gives an empty string.
                        SB_SQL.Clear()
                        If T_EinerVon1Ust_Partner.Count > 0 Then
                            For Each Koord As String In T_EinerVon1Ust_Partner
                                If SB_SQL.Length > 0 Then SB_SQL.Append(", ")
                                SB_SQL.Append(Koord)
                            Next
                        End If
                        .Item("Partner") = SB_SQL.ToString

                        SB_SQL.Clear()
                        If T_EinerVon2Ust_Eltern.Count > 0 Then
                            For Each Koord As String In T_EinerVon2Ust_Eltern
                                If SB_SQL.Length > 0 Then SB_SQL.Append(", ")
                                SB_SQL.Append(Koord)
                            Next
                        End If
                        .Item("Eltern") = SB_SQL.ToString

                        SB_SQL.Clear()
                        If T_ZweierVon1Ust_Kinder.Count > 0 Then
                            For Each Koord As String In T_ZweierVon1Ust_Kinder
                                If SB_SQL.Length > 0 Then SB_SQL.Append(", ")
                                SB_SQL.Append(Koord)
                            Next
                        End If
                        .Item("Kinder") = SB_SQL.ToString

                        SB_SQL.Clear()
                        If T_ZweierVon2Ust_Nestgeschwister.Count > 0 Then
                            For Each Koord As String In T_ZweierVon2Ust_Nestgeschwister
                                If SB_SQL.Length > 0 Then SB_SQL.Append(", ")
                                SB_SQL.Append(Koord)
                            Next
                        End If
                        .Item("Nestgeschwister") = SB_SQL.ToString
                    End With

                    DataTable.Rows.Add(DataRowOut)
                Next
            Next

            ' The whole table is written once, after all chunks, as sheet Beobachtungen.
            Application.NetObjects.Access.DataTableToExcelFile(DataTable, FileName, "Beobachtungen", Nothing)
            StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True
        Catch ex As Exception
            Throw New Exception("DoExport_Beobachtungen_Dataset_Bundesland war nicht erfolgreich.", ex)
        Finally
            ' Releases the table and the datasets of the last chunk on any exit.
            If DataTable IsNot Nothing Then
                DataTable.Dispose()
                DataTable = Nothing
            End If
            If DataSet IsNot Nothing Then
                DataSet.Dispose()
                DataSet = Nothing
            End If
            If QueryDataset IsNot Nothing Then
                QueryDataset.Dispose()
                QueryDataset = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds an Excel sheet with one row per selected observation except those with ID_Qualitaet
    ''' 3: ring label, date parts, species names, ringer code, observer, age code, sex, place name,
    ''' the Land and Bundesland regions of its place, and the quality text.
    ''' </summary>
    Private Function DoExport_Beobachtungen_Dataset_Bundesland() As Boolean
        Dim SB_SQL As New StringBuilder

        Dim DataTable As DataTable = Nothing
        Dim MappingRegion As clsMappingRegionen = Nothing
        Dim Region As clsRegionMappingDaten = Nothing
        ' Per-place caches keyed by the GUID_Ort after FormatGUID_Std, so a place is looked up in
        ' the region mapping once; a place without a region result is not cached and is looked up
        ' again each time it occurs.
        Dim Regionen_Bundesland As New Dictionary(Of String, clsRegionMappingDaten)
        Dim Regionen_Staat As New Dictionary(Of String, clsRegionMappingDaten)
        Dim DataSet As DataSet

        Dim DataRowOut As DataRow
        Dim CaptionText As String = ""
        Dim GUID_Ort As String = ""
        Dim OutText As String = ""
        Dim Zentrale As String = ""
        Dim Ringserie As String = ""
        Dim Ringnummer As String = ""
        Dim WorkCounter As Integer = 0

        Try
            'DS-Daten
            If File.Exists(FileName) Then File.Delete(FileName)
            If File.Exists(FileName) Then Return False

            MappingRegion = New clsMappingRegionen(Application)
            SB_SQL.Clear()
            ' Base SELECT; each chunk adds WHERE tblDaten.GUID_Daten IN (...).
            SB_SQL.Append("SELECT tblDaten.Zentrale AS Zentrale, tblDaten.Ringserie AS Ringserie, tblDaten.Ringnummer AS Ringnummer, tblDaten.ID_FundTyp AS ID_Fundtyp, tblDaten.RingnummerText AS RNText, tblDaten.ID_Qualitaet AS ID_Qualitaet, ")
            SB_SQL.Append("tblArten.Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase, tblArten.Art_Deutsch AS Art_Deutsch, tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.Art_German AS Art_German, tblArten.Art_BirdBase AS Art_BirdBase, ")
            SB_SQL.Append("tblBeobachter.Code_Beringer AS Code_Beringer, tblBeobachter.Beobachter AS Beobachter, ")
            SB_SQL.Append("tblDaten.Datum AS Datum, tblDaten.Ortsbezeichnung AS Ortsbeschreibung, tblDaten.GUID_Ort AS GUID_Ort, ")
            SB_SQL.Append("tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, ")
            SB_SQL.Append("tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung, tblDaten.Ortsbezeichnung AS Ortsbezeichnung, ")
            SB_SQL.Append("tblAlter.Kuerzel AS Alter_Kuerzel, ")
            SB_SQL.Append("tblQualitaet.Qualitaet AS Qualitaet, ")
            SB_SQL.Append("tblUserRefList.ItemValue AS Fundtyp ")
            SB_SQL.Append("FROM tblDaten ")
            SB_SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            SB_SQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
            SB_SQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
            SB_SQL.Append("LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort ")
            SB_SQL.Append("LEFT OUTER JOIN tblAlter ON tblDaten.ID_Alter = tblAlter.ID_Alter ")
            SB_SQL.Append("LEFT OUTER JOIN tblUserRefList ON tblDaten.ID_FundTyp = tblUserRefList.ID_URef ")
            SB_SQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet = tblQualitaet.ID_Qualitaet ")
            CaptionText = SB_SQL.ToString
            DataTable = New DataTable

            With DataTable
                .Columns.Add(New DataColumn("Ringnummer", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Fundtyp", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Datum", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Monat", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("Jahr", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("Art_Deutsch", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Art_Wissenschaftlich", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BeringerNummer", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Beobachter", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Alter", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Geschlecht", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Ortsbezeichnung", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Bundesland", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Land", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("Qualitaet", Type.GetType("System.String")))
            End With

            ' Rows are read chunk by chunk but collected in one table that is written at the end.
            For Each GUIDDatenSQL As String In Observations.Querys
                DataSet = Application.Database.GetDataset(CaptionText & " WHERE tblDaten.GUID_Daten IN (" & GUIDDatenSQL & ")")
                If DataSet Is Nothing Then Continue For
                If DataSet.Tables(0).Rows.Count = 0 Then Continue For
                For Each DataRowIn As DataRow In DataSet.Tables(0).Rows
                    If WorkState = clsEnums.eExportState.CancelQuestioned Then
                        WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()

                        Return False
                    End If

                    _NumWorkDone += 1
                    If _Progress IsNot Nothing Then _Progress?.PerformStep()
                    WorkCounter += 1
                    If WorkCounter > 10 Then
                        System.Windows.Forms.Application.DoEvents()
                        WorkCounter = 0
                    End If

                    Select Case NZ(DataRowIn.Item("ID_Qualitaet"), 0)
                        Case 3
                            Continue For
                    End Select

                    DataRowOut = DataTable.NewRow
                    With DataRowOut
                        ' Same ring label rule as in the nest export: k.a. and r.u. series are
                        ' dropped and the parts joined with spaces.
                        Zentrale = CStr(NZ(DataRowIn.Item("Zentrale"), ""))
                        Ringserie = CStr(NZ(DataRowIn.Item("Ringserie"), ""))
                        Ringnummer = CStr(NZ(DataRowIn.Item("Ringnummer"), ""))
                        If Ringserie.Trim.ToLower = "k.a." Then Ringserie = ""
                        If Ringserie.Trim.ToLower = "r.u." Then Ringserie = ""
                        If Ringserie.Trim = "" Then
                            .Item("Ringnummer") = String.Concat(Zentrale, " ", Ringnummer).Trim
                        Else
                            .Item("Ringnummer") = String.Concat(Zentrale, " ", Ringserie, " ", Ringnummer).Trim
                        End If
                        If Not DataRowIn("Datum") Is DBNull.Value Then
                            .Item("Datum") = CDate(DataRowIn("Datum")).ToString("dd.MM.yyyy")
                            .Item("Monat") = CDate(DataRowIn("Datum")).Month
                            .Item("Jahr") = CDate(DataRowIn("Datum")).Year
                        End If
                        ' ID_Geschlecht 1 becomes M, 2 becomes F, anything else including NULL a
                        ' dash.
                        Select Case NZ(DataRowIn.Item("ID_Geschlecht"), 0)
                            Case 1
                                .Item("Geschlecht") = "M"
                            Case 2
                                .Item("Geschlecht") = "F"
                            Case Else
                                .Item("Geschlecht") = "-"
                        End Select
                        ' A missing age code becomes a dash.
                        .Item("Alter") = NZ(DataRowIn.Item("Alter_Kuerzel"), "-")
                        ' The GUID is passed through FormatGUID_Std before it serves as cache key
                        ' and as argument to GetFirstRegion_Valid.
                        GUID_Ort = FormatGUID_Std(NZ(DataRowIn.Item("GUID_Ort"), "").ToString)
                        ' A Nothing result from GetFirstRegion_Valid is not cached and leaves Land
                        ' empty; the Bundesland lookup below follows the same rule.
                        If Not Regionen_Staat.ContainsKey(GUID_Ort) Then
                            Region = MappingRegion.GetFirstRegion_Valid(GUID_Ort, BaseClasses.clsEnums.eRegionTyp.Land, Nothing, Nothing)
                            If Region IsNot Nothing Then Regionen_Staat.Add(GUID_Ort, Region)
                        End If
                        If Regionen_Staat.ContainsKey(GUID_Ort) Then .Item("Land") = Regionen_Staat(GUID_Ort).Region
                        If Not Regionen_Bundesland.ContainsKey(GUID_Ort) Then
                            Region = MappingRegion.GetFirstRegion_Valid(GUID_Ort, BaseClasses.clsEnums.eRegionTyp.Bundesland, Nothing, Nothing)
                            If Region IsNot Nothing Then Regionen_Bundesland.Add(GUID_Ort, Region)
                        End If
                        If Regionen_Bundesland.ContainsKey(GUID_Ort) Then .Item("Bundesland") = Regionen_Bundesland(GUID_Ort).Region
                        .Item("Ortsbezeichnung") = NZ(DataRowIn.Item("Ortsbezeichnung"), "")
                        OutText = CStr(NZ(DataRowIn.Item("Art_German"), ""))
                        If OutText.Trim = "" Then OutText = CStr(NZ(DataRowIn.Item("Art_Deutsch"), ""))
                        .Item("Art_Deutsch") = OutText.Trim
                        OutText = CStr(NZ(DataRowIn.Item("Art_BirdBase"), ""))
                        If OutText.Trim = "" Then OutText = CStr(NZ(DataRowIn.Item("Art_Wissenschaftlich"), ""))
                        .Item("Art_Wissenschaftlich") = OutText.Trim
                        .Item("Fundtyp") = NZ(DataRowIn.Item("Fundtyp"), "")
                        .Item("Beobachter") = NZ(DataRowIn.Item("Beobachter"), "")
                        .Item("BeringerNummer") = NZ(DataRowIn.Item("Code_Beringer"), "")
                        .Item("Qualitaet") = NZ(DataRowIn.Item("Qualitaet"), "")
                    End With

                    DataTable.Rows.Add(DataRowOut)
                Next
            Next

            ' Written as sheet Beobachtungen after all chunks.
            Application.NetObjects.Access.DataTableToExcelFile(DataTable, FileName, "Beobachtungen", Nothing)
            StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True
        Catch ex As Exception
            Throw New Exception("DoExport_Beobachtungen_Dataset_Bundesland war nicht erfolgreich.", ex)
        Finally
            If DataTable IsNot Nothing Then
                DataTable.Dispose()
                DataTable = Nothing
            End If
            If MappingRegion IsNot Nothing Then
                MappingRegion.Dispose()
                MappingRegion = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Builds an Excel sheet of recoveries: each selected record of type Umberingung or Wiederfund
    ''' is paired with the Beringung record that has the same RingnummerText, and one row carries
    ''' ringing columns (mostly prefixed B, plus ST1, ST3 and ST4) and find columns (prefixed F or
    ''' unprefixed). A find with several matching ringing records produces one row per pair.
    ''' </summary>
    Private Function DoExport_Beobachtungen_Dataset_Wiederfund_mit_Beringungsdaten() As Boolean
        Dim SB_SQL As New StringBuilder

        Dim DataTable As DataTable = Nothing
        Dim DataRowOut As DataRow
        Dim DataRowsIn() As DataRow
        Dim Regionen_Bundesland As New Dictionary(Of String, clsRegionMappingDaten)
        Dim Regionen_Staat As New Dictionary(Of String, clsRegionMappingDaten)
        Dim MappingRegion As clsMappingRegionen = Nothing
        Dim Region As clsRegionMappingDaten = Nothing
        Dim DataSet, ARNDataSet As DataSet
        Dim CaptionText As String = ""
        Dim CaptionArnText As String = ""
        Dim WorkCounter As Integer = 0
        Dim ARText_F As String = ""
        Dim OutText As String = ""
        ' Entfernung serves as a scratch integer for the distances and for the age result.
        Dim Entfernung As Integer = 0
        Dim Zentrale_F As String = ""
        Dim Ringserie_F As String = ""
        Dim Ringnummer_F As String = ""
        Dim ARText_B As String = ""
        Dim PartText As String = ""
        Dim Datum_B As Date?
        Dim Datum_F As Date?
        Dim Grad As Integer = 0
        Dim Minute As Integer = 0
        Dim Sekunde As Integer = 0
        Dim xMillisekunde As Integer = 0
        Dim xKoordinate_BLon As Double = 0.0
        Dim xKoordinate_BLat As Double = 0.0
        Dim xKoordinate_FLon As Double = 0.0
        Dim xKoordinate_FLat As Double = 0.0
        Dim xAngle As Double = 0.0
        Dim xAngleText As String = ""

        Try
            If File.Exists(FileName) Then File.Delete(FileName)
            If File.Exists(FileName) Then Return False

            MappingRegion = New clsMappingRegionen(Application)
            SB_SQL.Clear()
            SB_SQL.Append("SELECT tblDaten.Zentrale AS F_Zentrale, tblDaten.Ringserie AS F_Ringserie, tblDaten.Ringnummer AS F_Ringnummer, tblDaten.ID_FundTyp AS F_ID_Fundtyp, tblDaten.RingnummerText AS F_RNText, ")
            SB_SQL.Append("tblDatenBeringung.Zentrale AS B_Zentrale, tblDatenBeringung.Ringserie AS B_Ringserie, tblDatenBeringung.Ringnummer AS B_Ringnummer, tblDatenBeringung.ID_FundTyp AS B_ID_Fundtyp, tblDatenBeringung.RingnummerText AS B_RNText, ")
            SB_SQL.Append("tblArtenBeringung.Art_Kuerzel_BirdBase AS B_Art_Kuerzel_BirdBase, tblArten.Art_Kuerzel_BirdBase AS F_Art_Kuerzel_BirdBase, ")
            SB_SQL.Append("tblDatenZusatzBeringung.ID_Geschlecht AS B_ID_Geschlecht, tblDatenZusatz.ID_Geschlecht AS F_ID_Geschlecht, ")
            SB_SQL.Append("tblAlterBeringung.Kuerzel AS B_Alter_Kuerzel, tblAlter.Kuerzel AS F_Alter_Kuerzel, ")
            SB_SQL.Append("tblGeometrieBeringung.Ortsbezeichnung AS B_Ortsbezeichnung, tblGeometrie.Ortsbezeichnung AS F_Ortsbezeichnung, ")
            SB_SQL.Append("tblDatenBeringung.Datum AS B_Datum, tblDaten.Datum AS F_Datum, ")
            SB_SQL.Append("tblDatenBeringung.ID_Qualitaet AS B_ID_Qualitaet, tblDaten.ID_Qualitaet AS F_ID_Qualitaet, ")
            SB_SQL.Append("tblQualitaetBeringung.Qualitaet AS B_Qualitaet, tblQualitaet.Qualitaet AS F_Qualitaet, ")
            SB_SQL.Append("tblDatenBeringung.ID_Alter AS B_ID_Alter, tblDaten.ID_Alter AS F_ID_Alter, ")
            SB_SQL.Append("tblDatenBeringung.ID_GenauigkeitDatum AS B_ID_GenauigkeitDatum, tblDaten.ID_GenauigkeitDatum AS F_ID_GenauigkeitDatum, ")
            SB_SQL.Append("tblDatenBeringung.GUID_Ort AS B_GUID_Ort, tblDaten.GUID_Ort AS F_GUID_Ort, ")
            SB_SQL.Append("tblDatenBeringung.GUID_Daten AS B_GUID_Daten, tblDaten.GUID_Daten AS F_GUID_Daten, ")
            SB_SQL.Append("tblBeobachterBeringung.Code_Beringer AS B_Code_Beringer, tblBeobachter.Code_Beringer AS F_Code_Beringer, ")
            SB_SQL.Append("tblRingnummerAliasBeringung.ID_ArtSonderkennzeichen AS B_ID_ArtSonderkennzeichen, tblRingnummerAliasBeringung.ID_InhaltSonderkennzeichen AS B_ID_InhaltSonderkennzeichen, tblRingnummerAliasBeringung.Sonderkennzeichen AS B_Sonderkennzeichen, ")
            SB_SQL.Append("tblRingnummerAlias.ID_ArtSonderkennzeichen AS ID_ArtSonderkennzeichen, tblRingnummerAlias.ID_InhaltSonderkennzeichen AS ID_InhaltSonderkennzeichen, tblRingnummerAlias.Sonderkennzeichen AS Sonderkennzeichen, ")
            SB_SQL.Append("tblDatenBeringung.Vector_Meter AS B_Vector_Meter, tblDaten.Vector_Meter AS F_Vector_Meter, ")
            SB_SQL.Append("tblDatenBeringung.Vector_Grad AS B_Vector_Grad, tblDaten.Vector_Grad AS F_Vector_Grad, ")
            SB_SQL.Append("tblDatenBeringung.xWGS84 AS B_xWGS84, tblDaten.xWGS84 AS F_xWGS84, ")
            SB_SQL.Append("tblDatenBeringung.yWGS84 AS B_yWGS84, tblDaten.yWGS84 AS F_yWGS84, ")
            SB_SQL.Append("tblDatenZusatzBeringung.ID_BStatus_1 AS B_ID_BStatus_1, tblDatenZusatzBeringung.ID_BStatus_2 AS B_ID_BStatus_2, ")
            SB_SQL.Append("tblDatenZusatzBeringung.ID_BStatus_3 AS B_ID_BStatus_3, tblDatenZusatzBeringung.ID_BStatus_4 AS B_ID_BStatus_4, ")
            SB_SQL.Append("tblHerkunftBeringung.Herkunft AS B_Herkunft, tblHerkunft.Herkunft AS F_Herkunft, ")
            SB_SQL.Append("tblDatenZusatz.ID_Fundstatus AS F_ID_Fundstatus, tblDatenZusatz.ID_BStatus_2 AS F_ID_BStatus_2, tblDatenZusatz.ID_Fundursache AS F_ID_Fundursache, ")
            SB_SQL.Append("tblDatenZusatz.ID_Fundzustand AS F_ID_Fundzustand, tblDatenZusatz.Flugstrecke AS F_Flugstrecke, ")
            SB_SQL.Append("tblDatenZusatz.Flugrichtung AS F_Flugrichtung, tblDatenZusatz.Tagesdifferenz AS F_Tagesdifferenz ")
            SB_SQL.Append("FROM tblDaten ")
            ' Self-join: tblDatenBeringung is any tblDaten row with the same RingnummerText and
            ' type Beringung. LEFT OUTER keeps finds without a ringing record, whose B_ columns
            ' are then NULL.
            SB_SQL.Append("LEFT OUTER JOIN tblDaten tblDatenBeringung ON tblDaten.RingnummerText=tblDatenBeringung.RingnummerText And tblDatenBeringung.ID_FundTyp=" & BaseClasses.clsEnums.eFundTyp.Beringung & " ")
            SB_SQL.Append("LEFT OUTER JOIN tblDatenZusatz tblDatenZusatzBeringung ON tblDatenBeringung.GUID_Daten = tblDatenZusatzBeringung.GUID_Daten ")
            SB_SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
            SB_SQL.Append("LEFT OUTER JOIN tblArten tblArtenBeringung ON tblDatenBeringung.ID_Art = tblArtenBeringung.ID_Art ")
            SB_SQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
            SB_SQL.Append("LEFT OUTER JOIN tblAlter tblAlterBeringung ON tblDatenBeringung.ID_Alter = tblAlterBeringung.ID_Alter ")
            SB_SQL.Append("LEFT OUTER JOIN tblAlter ON tblDaten.ID_Alter = tblAlter.ID_Alter ")
            SB_SQL.Append("LEFT OUTER JOIN tblGeometrie tblGeometrieBeringung ON tblDatenBeringung.GUID_Ort = tblGeometrieBeringung.GUID_Ort ")
            SB_SQL.Append("LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort ")
            SB_SQL.Append("LEFT OUTER JOIN tblHerkunft tblHerkunftBeringung ON tblDatenBeringung.GUID_Herkunft = tblHerkunftBeringung.GUID_Herkunft ")
            SB_SQL.Append("LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft = tblHerkunft.GUID_Herkunft ")
            SB_SQL.Append("LEFT OUTER JOIN tblBeobachter tblBeobachterBeringung ON tblDatenBeringung.GUID_Beobachter = tblBeobachterBeringung.GUID_Beobachter ")
            SB_SQL.Append("LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter = tblBeobachter.GUID_Beobachter ")
            ' Alias rows of type 523 supply the Sonderkennzeichen columns, joined separately for
            ' the ringing record and for the find record.
            SB_SQL.Append("LEFT OUTER JOIN tblRingnummerAlias tblRingnummerAliasBeringung ON tblDatenBeringung.GUID_Daten = tblRingnummerAliasBeringung.GUID_Daten AND tblRingnummerAliasBeringung.ID_AliasTyp=523 ")
            SB_SQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten = tblRingnummerAlias.GUID_Daten AND tblRingnummerAlias.ID_AliasTyp=523 ")
            SB_SQL.Append("LEFT OUTER JOIN tblQualitaet tblQualitaetBeringung ON tblDatenBeringung.ID_Qualitaet = tblQualitaetBeringung.ID_Qualitaet ")
            SB_SQL.Append("LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet = tblQualitaet.ID_Qualitaet ")
            CaptionText = SB_SQL.ToString

            SB_SQL.Clear()
            ' Alias query: distinct alias rows of types 523, 524 and 525 whose RNText is the ring
            ' text of an observation in the chunk; it is filtered in memory for the UMZU column.
            SB_SQL.Append("SELECT DISTINCT tblRingnummerAlias.ARNText AS ARNText, ")
            SB_SQL.Append("tblRingnummerAlias.ID_AliasTyp AS ID_AliasTyp, tblRingnummerAlias.RNText AS RNText ")
            SB_SQL.Append("FROM tblDaten ")
            SB_SQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.RingnummerText = tblRingnummerAlias.RNText AND tblRingnummerAlias.ID_AliasTyp IN (523, 524, 525) ")
            CaptionArnText = SB_SQL.ToString

            ' Ringing columns are only filled when a Beringung record was joined; find columns are
            ' filled for every row that reaches the table.
            DataTable = New DataTable
            With DataTable
                .Columns.Add(New DataColumn("ZEN", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("RNF", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("UMZU", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("ARTF", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BDAT", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BDAM", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BDAJ", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BLAN", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BKRS", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BORT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BENT", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BRIC", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BBRG", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BBRM", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BBRS", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BBRR", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BLAG", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BLAM", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BLAS", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BLAR", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BGES", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BALT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BST", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("ST1", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("ST3", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("ST4", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BPROG", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BSKZART", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BSKZINHALT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BSKZTEXT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BQUALITAET", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FDAT", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("FDAM", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("FDAJ", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("FUHR", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FLAN", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FKRS", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FORT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FENT", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("FRIC", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BRG", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BRM", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BRS", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("BRR", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("LAG", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("LAM", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("LAS", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("LAR", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FGES", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FALT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FBST", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FUM1", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FUM2", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FUM3", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("FPROG", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("DAG", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("TAD", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("SEK", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("WIN", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("ENT", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("ALTER", Type.GetType("System.Int32")))
                .Columns.Add(New DataColumn("KAT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("BERIN", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("SKZART", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("SKZINHALT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("SKZTEXT", Type.GetType("System.String")))
                .Columns.Add(New DataColumn("QUALITAET", Type.GetType("System.String")))
            End With

            For Each GUIDDatenSQL As String In Observations.Querys
                DataSet = Application.Database.GetDataset(CaptionText & " WHERE tblDaten.GUID_Daten IN (" & GUIDDatenSQL & ")")
                If DataSet Is Nothing Then Continue For
                If DataSet.Tables(0).Rows.Count = 0 Then Continue For
                ' Alias rows for the same chunk, read once and searched for each row.
                ARNDataSet = Application.Database.GetDataset(CaptionArnText & " WHERE tblDaten.GUID_Daten IN (" & GUIDDatenSQL & ")")
                For Each DataRowIn As DataRow In DataSet.Tables(0).Rows
                    ' Both dates are reset per row so a value from the previous row cannot reach
                    ' GetLebensjahr.
                    Datum_B = Nothing
                    Datum_F = Nothing
                    If WorkState = clsEnums.eExportState.CancelQuestioned Then
                        WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()

                        Return False
                    End If

                    _NumWorkDone += 1
                    If _Progress IsNot Nothing Then _Progress?.PerformStep()
                    WorkCounter += 1
                    If WorkCounter > 10 Then
                        System.Windows.Forms.Application.DoEvents()
                        WorkCounter = 0
                    End If

                    ' Finds with ID_Qualitaet 3 are skipped.
                    Select Case NZ(DataRowIn.Item("F_ID_Qualitaet"), 0)
                        Case 3
                            Continue For
                    End Select

                    ' Only Umberingung and Wiederfund records are exported; others, such as a
                    ' ringing record that was itself selected, are skipped after a second progress
                    ' step, so they advance the counter by two.
                    Select Case NZ(DataRowIn.Item("F_ID_Fundtyp"), 0)
                        Case BaseClasses.clsEnums.eFundTyp.Umberingung, BaseClasses.clsEnums.eFundTyp.Wiederfund
                        Case Else
                            _NumWorkDone += 1
                            If _Progress IsNot Nothing Then _Progress?.PerformStep()
                            WorkCounter += 1
                            If WorkCounter > 10 Then
                                System.Windows.Forms.Application.DoEvents()
                                WorkCounter = 0
                            End If

                            Continue For
                    End Select

                    ' DBValueToDouble converts the four WGS84 coordinates; they feed the degree
                    ' fields and the flight angle.
                    xKoordinate_BLon = DBValueToDouble(DataRowIn.Item("B_xWGS84"))
                    xKoordinate_BLat = DBValueToDouble(DataRowIn.Item("B_yWGS84"))
                    xKoordinate_FLon = DBValueToDouble(DataRowIn.Item("F_xWGS84"))
                    xKoordinate_FLat = DBValueToDouble(DataRowIn.Item("F_yWGS84"))

                    DataRowOut = DataTable.NewRow
                    With DataRowOut
                        ' The ring identity prefers the ringing record's values and falls back to
                        ' the find's, field by field, where blank; ARText_F is the full ring text
                        ' used to match alias rows.
                        ARText_F = CStr(NZ(DataRowIn.Item("B_RNText"), ""))
                        If ARText_F.Trim = "" Then ARText_F = CStr(NZ(DataRowIn.Item("F_RNText"), ""))

                        Zentrale_F = CStr(NZ(DataRowIn.Item("B_Zentrale"), ""))
                        If Zentrale_F.Trim = "" Then Zentrale_F = CStr(NZ(DataRowIn.Item("F_Zentrale"), ""))
                        Ringserie_F = CStr(NZ(DataRowIn.Item("B_Ringserie"), ""))
                        If Ringserie_F.Trim = "" Then Ringserie_F = CStr(NZ(DataRowIn.Item("F_Ringserie"), ""))
                        Ringnummer_F = CStr(NZ(DataRowIn.Item("B_Ringnummer"), ""))
                        If Ringnummer_F.Trim = "" Then Ringnummer_F = CStr(NZ(DataRowIn.Item("F_Ringnummer"), ""))
                        ARText_B = CStr(NZ(DataRowIn.Item("B_Art_Kuerzel_BirdBase"), ""))
                        If ARText_B.Trim = "" Then ARText_B = CStr(NZ(DataRowIn.Item("F_Art_Kuerzel_BirdBase"), ""))

                        .Item("ZEN") = Zentrale_F
                        If Ringserie_F.Trim.ToLower = "k.a." Then Ringserie_F = ""
                        If Ringserie_F.Trim.ToLower = "r.u." Then Ringserie_F = ""
                        ' RNF joins series and number without a separator after dropping k.a. and
                        ' r.u.; series X and number 12345 give X12345. ZEN holds the centre code
                        ' separately.
                        .Item("RNF") = String.Concat(Ringserie_F, Ringnummer_F)
                        SB_SQL.Clear()
                        ' UMZU lists other ring numbers tied to this ring through alias types 524
                        ' and 525: first aliases where this ring is RNText (their ARNText is
                        ' listed), then aliases where it is ARNText (their RNText is listed). Type
                        ' 525 is marked (U), 524 (Z), and entries are separated by a comma.
                        ' Doubling the apostrophe keeps a ring text containing one valid inside
                        ' the filter.
                        DataRowsIn = ARNDataSet.Tables(0).Select("RNText='" & ARText_F.Replace("'", "''") & "' AND (ID_AliasTyp=524 OR ID_AliasTyp=525)")
                        If DataRowsIn.Length > 0 Then
                            For Each Row As DataRow In DataRowsIn
                                Select Case NZ(Row.Item("ID_AliasTyp"), "")
                                    Case 525
                                        OutText = " (U)"
                                    Case 524
                                        OutText = " (Z)"
                                    Case Else
                                        Continue For
                                End Select
                                If SB_SQL.Length > 0 Then SB_SQL.Append(", ")
                                ' The upper-case placeholders K.A. and R.U. are removed and the
                                ' resulting double space collapsed; ABC K.A. 123 of type 524
                                ' becomes ABC 123 (Z).
                                SB_SQL.Append(NZ(Row.Item("ARNText"), "").ToString.Replace("K.A.", "").Replace("R.U.", "").Replace("  ", " ").Trim & OutText)
                            Next
                        End If
                        DataRowsIn = ARNDataSet.Tables(0).Select("ARNText='" & ARText_F.Replace("'", "''") & "' AND (ID_AliasTyp=524 OR ID_AliasTyp=525)")
                        If DataRowsIn.Length > 0 Then
                            For Each Row As DataRow In DataRowsIn
                                Select Case NZ(Row.Item("ID_AliasTyp"), "")
                                    Case 525
                                        OutText = " (U)"
                                    Case 524
                                        OutText = " (Z)"
                                    Case Else
                                        Continue For
                                End Select
                                If SB_SQL.Length > 0 Then SB_SQL.Append(", ")
                                SB_SQL.Append(NZ(Row.Item("RNText"), "").ToString.Replace("K.A.", "").Replace("R.U.", "").Replace("  ", " ").Trim & OutText)
                            Next
                        End If
                        .Item("UMZU") = SB_SQL.ToString
                        ' ARTF is the ringing record's species code, falling back to the find's.
                        .Item("ARTF") = ARText_B

                        ' Ringing block, entered only when a Beringung record was joined;
                        ' otherwise all ringing columns stay empty.
                        If NZ(DataRowIn.Item("B_ID_Fundtyp"), 0) = BaseClasses.clsEnums.eFundTyp.Beringung Then
                            If Not DataRowIn("B_Datum") Is DBNull.Value Then Datum_B = CDate(DataRowIn("B_Datum")) Else Datum_B = Nothing
                            PartText = FormatGUID_Std(NZ(DataRowIn.Item("B_GUID_Ort"), "").ToString)
                            Select Case NZ(DataRowIn.Item("B_ID_Geschlecht"), 0)
                                Case 1
                                    .Item("BGES") = "M"
                                Case 2
                                    .Item("BGES") = "F"
                                Case Else
                                    .Item("BGES") = "-"
                            End Select
                            .Item("BALT") = NZ(DataRowIn.Item("B_Alter_Kuerzel"), "-")
                            If Datum_B.HasValue Then
                                .Item("BDAT") = Datum_B.Value.Day
                                .Item("BDAM") = Datum_B.Value.Month
                                .Item("BDAJ") = Datum_B.Value.Year
                            End If

                            ' Land and district codes share the per-place caches with the find
                            ' block below, keyed by the FormatGUID_Std place GUID; BLAN takes the
                            ' Kuerzel of the Land region returned by GetFirstRegion_Valid.
                            If Not Regionen_Staat.ContainsKey(PartText) Then
                                Region = MappingRegion.GetFirstRegion_Valid(PartText, BaseClasses.clsEnums.eRegionTyp.Land, Nothing, Nothing)
                                If Region IsNot Nothing Then Regionen_Staat.Add(PartText, Region)
                            End If
                            If Regionen_Staat.ContainsKey(PartText) Then .Item("BLAN") = Regionen_Staat(PartText).Kuerzel
                            ' In this method Regionen_Bundesland caches the Kreis region of the
                            ' place, or its EuringRegion when no Kreis is found; BKRS takes its
                            ' Kuerzel.
                            If Not Regionen_Bundesland.ContainsKey(PartText) Then
                                Region = MappingRegion.GetFirstRegion_Valid(PartText, BaseClasses.clsEnums.eRegionTyp.Kreis, Nothing, Nothing)
                                If Region IsNot Nothing Then Regionen_Bundesland.Add(PartText, Region)
                            End If
                            If Not Regionen_Bundesland.ContainsKey(PartText) Then
                                Region = MappingRegion.GetFirstRegion_Valid(PartText, BaseClasses.clsEnums.eRegionTyp.EuringRegion, Nothing, Nothing)
                                If Region IsNot Nothing Then Regionen_Bundesland.Add(PartText, Region)
                            End If
                            If Regionen_Bundesland.ContainsKey(PartText) Then .Item("BKRS") = Regionen_Bundesland(PartText).Kuerzel
                            .Item("BORT") = NZ(DataRowIn.Item("B_Ortsbezeichnung"), "")
                            ' Metres become kilometres: above 1000 m the quotient is rounded with
                            ' Math.Round, which rounds halves to even (2500 m gives 2, 3500 m
                            ' gives 4); 1 to 1000 m give 1; 0 or less gives 0. A value IsNumber
                            ' rejects leaves BENT empty.
                            If IsNumber(NZ(DataRowIn.Item("B_Vector_Meter"), "0")) Then
                                Entfernung = CInt(NZ(DataRowIn.Item("B_Vector_Meter"), "0"))
                                Select Case Entfernung
                                    Case Is > 1000
                                        .Item("BENT") = Math.Round(Entfernung / 1000, 0)
                                    Case Is > 0
                                        .Item("BENT") = 1
                                    Case Else
                                        .Item("BENT") = 0
                                End Select
                            End If
                            ' GetDirectionText turns the integer Vector_Grad into text; without a
                            ' numeric value BRIC is a dash.
                            If IsNumber(NZ(DataRowIn.Item("B_Vector_Grad"), "")) Then
                                .Item("BRIC") = Application.NetObjects.GISFunctions.GetDirectionText(CInt(NZ(DataRowIn.Item("B_Vector_Grad"), "")), False)
                            Else
                                .Item("BRIC") = "-"
                            End If
                            ' Latitude fills BBRG to BBRR and longitude BLAG to BLAR, each
                            ' normalised by CheckKoordinates; the hemisphere letter follows the
                            ' sign, with 0 counted as N or E.
                            Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(xKoordinate_BLat, Grad, Minute, Sekunde, xMillisekunde)
                            CheckKoordinates(Grad, Minute, Sekunde, xMillisekunde)
                            .Item("BBRG") = Grad
                            .Item("BBRM") = Minute
                            .Item("BBRS") = Sekunde
                            .Item("BBRR") = If(xKoordinate_BLat >= 0, "N", "S")
                            Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(xKoordinate_BLon, Grad, Minute, Sekunde, xMillisekunde)
                            CheckKoordinates(Grad, Minute, Sekunde, xMillisekunde)
                            .Item("BLAG") = Grad
                            .Item("BLAM") = Minute
                            .Item("BLAS") = Sekunde
                            .Item("BLAR") = If(xKoordinate_BLon >= 0, "E", "W")

                            OutText = ""
                            ' Status codes are translated through MemoryData.GetBirdBase and a
                            ' result of 0 is blanked; BST may stay blank, whereas ST1, ST3 and ST4
                            ' below turn any result IsNumber rejects, blank included, into a dash.
                            If IsNumber(NZ(DataRowIn.Item("B_ID_BStatus_2"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Brutstatus, CStr(CInt(NZ(DataRowIn.Item("B_ID_BStatus_2"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            .Item("BST") = OutText

                            OutText = ""
                            If IsNumber(NZ(DataRowIn.Item("B_ID_BStatus_1"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.BStatus1, CStr(CInt(NZ(DataRowIn.Item("B_ID_BStatus_1"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            If Not IsNumber(OutText) Then OutText = "-"
                            .Item("ST1") = OutText

                            OutText = ""
                            If IsNumber(NZ(DataRowIn.Item("B_ID_BStatus_3"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.BStatus3, CStr(CInt(NZ(DataRowIn.Item("B_ID_BStatus_3"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            If Not IsNumber(OutText) Then OutText = "-"
                            .Item("ST3") = OutText

                            OutText = ""
                            If IsNumber(NZ(DataRowIn.Item("B_ID_BStatus_4"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.BStatus4, CStr(CInt(NZ(DataRowIn.Item("B_ID_BStatus_4"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            If Not IsNumber(OutText) Then OutText = "-"
                            .Item("ST4") = OutText

                            .Item("BPROG") = NZ(DataRowIn.Item("B_Herkunft"), "")

                            OutText = ""
                            ' Special marking type and content are looked up by ID in the original
                            ' language; a result of 0 is blanked, and the free text is copied as
                            ' stored.
                            If IsNumber(NZ(DataRowIn.Item("B_ID_ArtSonderkennzeichen"), "")) Then OutText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SonderkennzeichenArt, CStr(CInt(NZ(DataRowIn.Item("B_ID_ArtSonderkennzeichen"), 0))), BaseClasses.clsEnums.eSprache.Original)
                            If OutText.Trim = "0" Then OutText = ""
                            .Item("BSKZART") = OutText

                            OutText = ""
                            If IsNumber(NZ(DataRowIn.Item("B_ID_InhaltSonderkennzeichen"), "")) Then OutText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SonderkennzeichenInhalt, CStr(CInt(NZ(DataRowIn.Item("B_ID_InhaltSonderkennzeichen"), 0))), BaseClasses.clsEnums.eSprache.Original)
                            If OutText.Trim = "0" Then OutText = ""
                            .Item("BSKZINHALT") = OutText

                            .Item("BSKZTEXT") = NZ(DataRowIn.Item("B_Sonderkennzeichen"), "")

                            .Item("BQUALITAET") = NZ(DataRowIn.Item("B_Qualitaet"), "")
                        End If

                        ' Find block; the type filter above already limits rows to these two
                        ' types, so it runs for every exported row.
                        If NZ(DataRowIn.Item("F_ID_Fundtyp"), 0) = BaseClasses.clsEnums.eFundTyp.Umberingung Or NZ(DataRowIn.Item("F_ID_Fundtyp"), 0) = BaseClasses.clsEnums.eFundTyp.Wiederfund Then
                            If Not DataRowIn("F_Datum") Is DBNull.Value Then Datum_F = CDate(DataRowIn("F_Datum")) Else Datum_F = Nothing
                            PartText = FormatGUID_Std(NZ(DataRowIn.Item("F_GUID_Ort"), "").ToString)
                            If Datum_F.HasValue Then
                                .Item("FDAT") = Datum_F.Value.Day
                                .Item("FDAM") = Datum_F.Value.Month
                                .Item("FDAJ") = Datum_F.Value.Year

                                ' FUHR is the hour of the find date when above 0; an hour of 0,
                                ' which is also what a date without time part yields, gives a
                                ' dash. Both stay empty when there is no date.
                                If Datum_F.Value.Hour > 0 Then
                                    .Item("FUHR") = Datum_F.Value.Hour
                                Else
                                    .Item("FUHR") = "-"
                                End If
                            End If

                            ' Same cached region lookup as for the ringing place; when both
                            ' records share a place, the cached entries are reused.
                            If Not Regionen_Staat.ContainsKey(PartText) Then
                                Region = MappingRegion.GetFirstRegion_Valid(PartText, BaseClasses.clsEnums.eRegionTyp.Land, Nothing, Nothing)
                                If Region IsNot Nothing Then Regionen_Staat.Add(PartText, Region)
                            End If
                            If Regionen_Staat.ContainsKey(PartText) Then .Item("FLAN") = Regionen_Staat(PartText).Kuerzel
                            If Not Regionen_Bundesland.ContainsKey(PartText) Then
                                Region = MappingRegion.GetFirstRegion_Valid(PartText, BaseClasses.clsEnums.eRegionTyp.Kreis, Nothing, Nothing)
                                If Region IsNot Nothing Then Regionen_Bundesland.Add(PartText, Region)
                            End If
                            If Not Regionen_Bundesland.ContainsKey(PartText) Then
                                Region = MappingRegion.GetFirstRegion_Valid(PartText, BaseClasses.clsEnums.eRegionTyp.EuringRegion, Nothing, Nothing)
                                If Region IsNot Nothing Then Regionen_Bundesland.Add(PartText, Region)
                            End If
                            If Regionen_Bundesland.ContainsKey(PartText) Then .Item("FKRS") = Regionen_Bundesland(PartText).Kuerzel
                            .Item("FORT") = NZ(DataRowIn.Item("F_Ortsbezeichnung"), "")
                            ' FENT uses the same metres-to-kilometres rule as BENT.
                            If IsNumber(NZ(DataRowIn.Item("F_Vector_Meter"), "0")) Then
                                Entfernung = CInt(NZ(DataRowIn.Item("F_Vector_Meter"), "0"))
                                Select Case Entfernung
                                    Case Is > 1000
                                        .Item("FENT") = Math.Round(Entfernung / 1000, 0)
                                    Case Is > 0
                                        .Item("FENT") = 1
                                    Case Else
                                        .Item("FENT") = 0
                                End Select
                            End If
                            If IsNumber(NZ(DataRowIn.Item("F_Vector_Grad"), "")) Then
                                .Item("FRIC") = Application.NetObjects.GISFunctions.GetDirectionText(CInt(NZ(DataRowIn.Item("F_Vector_Grad"), "")), False)
                            Else
                                .Item("FRIC") = "-"
                            End If
                            ' The find coordinates go to the unprefixed BRG to BRR (latitude) and
                            ' LAG to LAR (longitude) columns.
                            Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(xKoordinate_FLat, Grad, Minute, Sekunde, xMillisekunde)
                            CheckKoordinates(Grad, Minute, Sekunde, xMillisekunde)
                            .Item("BRG") = Grad
                            .Item("BRM") = Minute
                            .Item("BRS") = Sekunde
                            .Item("BRR") = If(xKoordinate_FLat >= 0, "N", "S")
                            Application.NetObjects.GISFunctions.Dezimalgrad2Grad_ex(xKoordinate_FLon, Grad, Minute, Sekunde, xMillisekunde)
                            CheckKoordinates(Grad, Minute, Sekunde, xMillisekunde)
                            .Item("LAG") = Grad
                            .Item("LAM") = Minute
                            .Item("LAS") = Sekunde
                            .Item("LAR") = If(xKoordinate_FLon >= 0, "E", "W")

                            .Item("FPROG") = NZ(DataRowIn.Item("F_Herkunft"), "")

                            OutText = ""
                            ' FBST uses the same Brutstatus lookup as BST, taken from the find's
                            ' status 2.
                            If IsNumber(NZ(DataRowIn.Item("F_ID_BStatus_2"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Brutstatus, CStr(CInt(NZ(DataRowIn.Item("F_ID_BStatus_2"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            .Item("FBST") = OutText

                            Select Case NZ(DataRowIn.Item("F_ID_Geschlecht"), 0)
                                Case 1
                                    .Item("FGES") = "M"
                                Case 2
                                    .Item("FGES") = "F"
                                Case Else
                                    .Item("FGES") = "-"
                            End Select
                            .Item("FALT") = NZ(DataRowIn.Item("F_Alter_Kuerzel"), "-")

                            OutText = ""
                            ' FUM1 follows the ST rule: a blank or non-numeric result becomes a
                            ' dash.
                            If IsNumber(NZ(DataRowIn.Item("F_ID_Fundzustand"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Fundzustand, CStr(CInt(NZ(DataRowIn.Item("F_ID_Fundzustand"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            If Not IsNumber(OutText) Then OutText = "-"
                            .Item("FUM1") = OutText

                            OutText = ""
                            ' Fundursache is split into two digits: a one-digit result gets a
                            ' leading 0, then the first character goes to FUM2 and the second to
                            ' FUM3. Example: 7 becomes 07, so FUM2 0 and FUM3 7; 23 gives 2 and 3;
                            ' a blank or non-numeric result sets both to 0. Characters beyond the
                            ' second are dropped.
                            If IsNumber(NZ(DataRowIn.Item("F_ID_Fundursache"), "")) Then OutText = Application.NetObjects.MemoryData.GetBirdBase(clsMemoryData.eMemoryDataType.Fundursache, CStr(CInt(NZ(DataRowIn.Item("F_ID_Fundursache"), 0))))
                            If OutText.Trim = "0" Then OutText = ""
                            If Not IsNumber(OutText) Then
                                .Item("FUM2") = 0
                                .Item("FUM3") = 0
                            Else
                                If OutText.Length < 2 Then OutText = "0" & OutText
                                .Item("FUM2") = CInt(OutText.Substring(0, 1))
                                .Item("FUM3") = CInt(OutText.Substring(1, 1))
                            End If

                            ' Get_DAG_ID maps the date-accuracy ID; a blank result is written as
                            ' 0.
                            OutText = Application.NetObjects.BirdBaseMapping.Get_DAG_ID(CInt(NZ(DataRowIn.Item("F_ID_GenauigkeitDatum"), 0)))
                            If OutText.Trim = "" Then OutText = "0"
                            .Item("DAG") = OutText

                            ' TAD copies the stored day difference, 0 when NULL.
                            .Item("TAD") = NZ(DataRowIn.Item("F_Tagesdifferenz"), 0)

                            ' ENT applies the kilometre rule to Flugstrecke. Only for a positive
                            ' distance are the angle from ringing to find coordinates (WIN,
                            ' formatted 00, so 7.4 becomes 07 and 253.6 becomes 254) and its
                            ' direction text (SEK) written; a value IsNumber rejects leaves ENT,
                            ' WIN and SEK empty.
                            If IsNumber(NZ(DataRowIn.Item("F_Flugstrecke"), "0")) Then
                                Entfernung = CInt(NZ(DataRowIn.Item("F_Flugstrecke"), "0"))
                                Select Case Entfernung
                                    Case Is > 1000
                                        .Item("ENT") = Math.Round(Entfernung / 1000, 0)
                                    Case Is > 0
                                        .Item("ENT") = 1
                                    Case Else
                                        .Item("ENT") = 0
                                End Select

                                If Entfernung > 0 Then
                                    xAngle = Application.NetObjects.GISFunctions.GetAngle(xKoordinate_BLon, xKoordinate_BLat, xKoordinate_FLon, xKoordinate_FLat)
                                    xAngleText = Application.NetObjects.GISFunctions.GetDirectionText(xAngle, False)
                                    .Item("WIN") = xAngle.ToString("00")
                                    .Item("SEK") = xAngleText
                                Else
                                    .Item("SEK") = ""
                                    .Item("WIN") = ""
                                End If
                            End If

                            ' GetLebensjahr combines both dates and both age IDs; a result of -1
                            ' is written as 0.
                            Entfernung = Functions.GetLebensjahr(Datum_B, Datum_F, NZ(DataRowIn.Item("B_ID_Alter"), 0), NZ(DataRowIn.Item("F_ID_Alter"), 0))
                            If Entfernung = -1 Then Entfernung = 0
                            .Item("ALTER") = Entfernung
                            OutText = ""
                            ' KAT by distance: over 100000 m gives FE, over 10000 m NA, otherwise
                            ' the day difference decides, over 90 days LO, else KO. Example: 15000
                            ' m gives NA; 5000 m after 120 days gives LO. A Flugstrecke IsNumber
                            ' rejects leaves KAT empty.
                            If IsNumber(NZ(DataRowIn.Item("F_Flugstrecke"), "0")) Then
                                Entfernung = CInt(NZ(DataRowIn.Item("F_Flugstrecke"), "0"))
                                Select Case Entfernung
                                    Case Is > 100 * 1000
                                        OutText = "FE"
                                    Case Is > 10 * 1000
                                        OutText = "NA"
                                    Case Else
                                        Select Case NZ(DataRowIn.Item("F_Tagesdifferenz"), 0)
                                            Case Is > 90
                                                OutText = "LO"
                                            Case Else
                                                OutText = "KO"
                                        End Select
                                End Select
                            End If
                            .Item("KAT") = OutText

                            .Item("BERIN") = NZ(DataRowIn.Item("F_Code_Beringer"), "")

                            OutText = ""
                            ' The find's special marking comes from the unprefixed alias columns
                            ' joined on the find record.
                            If IsNumber(NZ(DataRowIn.Item("ID_ArtSonderkennzeichen"), "")) Then OutText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SonderkennzeichenArt, CStr(CInt(NZ(DataRowIn.Item("ID_ArtSonderkennzeichen"), 0))), BaseClasses.clsEnums.eSprache.Original)
                            If OutText.Trim = "0" Then OutText = ""
                            .Item("SKZART") = OutText

                            OutText = ""
                            If IsNumber(NZ(DataRowIn.Item("ID_InhaltSonderkennzeichen"), "")) Then OutText = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.SonderkennzeichenInhalt, CStr(CInt(NZ(DataRowIn.Item("ID_InhaltSonderkennzeichen"), 0))), BaseClasses.clsEnums.eSprache.Original)
                            If OutText.Trim = "0" Then OutText = ""
                            .Item("SKZINHALT") = OutText

                            .Item("SKZTEXT") = NZ(DataRowIn.Item("Sonderkennzeichen"), "")

                            .Item("QUALITAET") = NZ(DataRowIn.Item("F_Qualitaet"), "")
                        End If
                    End With

                    DataTable.Rows.Add(DataRowOut)
                Next
            Next

            ' One sheet Beobachtungen, written after all chunks.
            Application.NetObjects.Access.DataTableToExcelFile(DataTable, FileName, "Beobachtungen", Nothing)
            StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            Return True
        Catch ex As Exception
            Throw New Exception("DoExport_Beobachtungen_Dataset_Wiederfund_mit_Beringungsdaten war nicht erfolgreich.", ex)
        Finally
            If DataTable IsNot Nothing Then
                DataTable.Dispose()
                DataTable = Nothing
            End If
            If MappingRegion IsNot Nothing Then
                MappingRegion.Dispose()
                MappingRegion = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Writes observations through the converter: for Beobachtungen_SDF and Beobachtungen_SDF_4,
    ''' Beringung records go to FileName_Beringungen, Umberingung records to both files and the rest
    ''' to FileName_Wiederfunde, while Beobachtungen_EURING_2000_Plus writes every record of each
    ''' selected ring to FileName, ordered by ring and date. The GUIDs of processed records are
    ''' registered under GUID_Export at the end.
    ''' </summary>
    Private Function DoExport_Beobachtungen() As Boolean
        Dim OldGUID_Daten As String = ""
        Dim SQLStrBeo As New StringBuilder
        Dim DSBeob As DataSet = Nothing
        Dim clsBeobs As clsBirdBaseBeobachtung
        Dim MappingOk As Boolean = True
        Dim WorkCounter As Integer = 0
        Dim ObservationCounter As Integer = 0
        Dim OutLine As String = ""
        Dim TWBeringungen As StreamWriter = Nothing
        Dim TWWiederfunde As StreamWriter = Nothing
        Dim GUIDs_Daten As New List(Of String)
        Dim RingnumbersToImport As New List(Of String)
        Dim GUID_Orte_To_Map As New List(Of String)

        Try
            ' Only this export marks the run InProgress, so StartExport rejects a new run until it
            ' is back at NoWork.
            WorkState = clsEnums.eExportState.InProgress
            clsBeobs = New clsBirdBaseBeobachtung(Application)

            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4
                    If File.Exists(Properties.FileName_Beringungen) Then File.Delete(Properties.FileName_Beringungen)
                    If File.Exists(Properties.FileName_Beringungen) Then Return False
                    ' The writers open in append mode after the file was deleted, so each run
                    ' starts from an empty file; the lines are written in ISO-8859-1.
                    TWBeringungen = New StreamWriter(Properties.FileName_Beringungen, True, System.Text.Encoding.GetEncoding("ISO-8859-1"))
                    If File.Exists(Properties.FileName_Wiederfunde) Then File.Delete(Properties.FileName_Wiederfunde)
                    If File.Exists(Properties.FileName_Wiederfunde) Then Return False
                    TWWiederfunde = New StreamWriter(Properties.FileName_Wiederfunde, True, System.Text.Encoding.GetEncoding("ISO-8859-1"))

                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                    If File.Exists(FileName) Then File.Delete(FileName)
                    If File.Exists(FileName) Then Return False
                    TWBeringungen = New StreamWriter(FileName, True, System.Text.Encoding.GetEncoding("ISO-8859-1"))
            End Select

            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4
                    ' Region mappings are prepared for the region type the format uses, Kreis for
                    ' SDF and EuringRegion for EURING; MappingRegionen_Clear in the Finally block
                    ' releases them on every exit.
                    Application.NetObjects.Functions.MappingRegionen_Init(Application, BaseClasses.clsEnums.eRegionTyp.Kreis)

                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                    Application.NetObjects.Functions.MappingRegionen_Init(Application, BaseClasses.clsEnums.eRegionTyp.EuringRegion)

            End Select

            ' EURING pre-pass: the selected observations only identify ring numbers; the main pass
            ' then covers every record of those rings, including records that were not selected.
            Select Case Properties.Export_Type
                Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                    If ShowProgress Then
                        _Progress.InfoText = "Ringnummern werden ermittelt... Bitte warten..."
                        _Progress.Refresh()
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    ObservationCounter = 0
                    RingnumbersToImport.Clear()
                    For Each GUIDDatenSQL As String In Observations.Querys
                        SQLStrBeo.Clear()
                        SQLStrBeo.Append("SELECT tblDaten.RingnummerText, ")
                        ' For each selected row, counts all records with the same ring text whose
                        ' ID_FundTyp is 540 and all others; the ORDER BY keeps equal ring texts
                        ' together.
                        SQLStrBeo.Append("(SELECT COUNT(*) FROM tblDaten A WHERE tblDaten.RingnummerText = A.RingnummerText AND ID_FundTyp = 540) AS Anzahl_Beringungen,")
                        SQLStrBeo.Append("(SELECT COUNT(*) FROM tblDaten A WHERE tblDaten.RingnummerText = A.RingnummerText AND ID_FundTyp <> 540) AS Anzahl_Wiederfunde  ")
                        SQLStrBeo.Append("FROM tblDaten ")
                        SQLStrBeo.Append("WHERE tblDaten.GUID_Daten IN (" & GUIDDatenSQL & ") ORDER BY tblDaten.RingnummerText")

                        DSBeob = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLStrBeo.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                        If DSBeob Is Nothing Then Continue For
                        If DSBeob.Tables(0).Rows.Count = 0 Then Continue For
                        For Each DRBeob As DataRow In DSBeob.Tables(0).Rows
                            ' The dialog advances once per selected row during the pre-pass; its
                            ' maximum is replaced when the pre-pass ends.
                            If _Progress IsNot Nothing Then _Progress.Value += 1
                            WorkCounter += 1
                            If WorkCounter > 10 Then
                                System.Windows.Forms.Application.DoEvents()
                                WorkCounter = 0
                            End If
                            ' Cancel in the pre-pass deletes the files and closes the dialog here
                            ' and returns True, so DoExport does not call StopExport a second
                            ' time.
                            If WorkState = clsEnums.eExportState.CancelQuestioned Then
                                Call StopExport(True)
                                WorkState = clsEnums.eExportState.NoWork
                                RaiseEvent WorkCanceled()

                                Return True
                            End If

                            ' Rings without text or without any counted 540 record are left out,
                            ' and a ring already collected (compared trimmed and upper-cased) is
                            ' counted only once.
                            If NZ(DRBeob.Item("RingnummerText"), "") = "" Then Continue For
                            If NZ(DRBeob.Item("Anzahl_Beringungen"), 0) = 0 Then Continue For
                            If RingnumbersToImport.Contains(NZ(DRBeob.Item("RingnummerText"), "").ToString.Trim.ToUpper) Then Continue For
                            ' ObservationCounter sums both counts for each new ring, so one
                            ' ringing and three other records add 4; the total becomes the dialog
                            ' maximum for the main pass.
                            ObservationCounter = ObservationCounter + NZ(DRBeob.Item("Anzahl_Beringungen"), 0) + NZ(DRBeob.Item("Anzahl_Wiederfunde"), 0)
                            RingnumbersToImport.Add(NZ(DRBeob.Item("RingnummerText"), "").ToString.Trim.ToUpper)
                        Next
                    Next
                    SQLStrBeo.Clear()
                    ' Ring numbers are quoted by FormatValue for Access and joined with commas
                    ' into IN lists; once a list grows past MaxQueryLength it is stored and a new
                    ' one begun, so a stored list can exceed the limit by one entry.
                    ' GUID_Orte_To_Map receives these lists, and in the other modes the GUID
                    ' chunks.
                    For Each Ringnummer As String In RingnumbersToImport
                        If SQLStrBeo.Length > 0 Then SQLStrBeo.Append(",")
                        SQLStrBeo.Append(FormatValue(Ringnummer, True, True, "", Standard.BaseClasses.Enums.eDBMS.eAccess, False, False, False))
                        If SQLStrBeo.Length > Application.Database.MaxQueryLength Then
                            GUID_Orte_To_Map.Add(SQLStrBeo.ToString)
                            SQLStrBeo.Clear()
                        End If
                    Next
                    ' The last list is stored even when it is shorter than the limit.
                    GUID_Orte_To_Map.Add(SQLStrBeo.ToString)
                    If _Progress IsNot Nothing Then
                        With _Progress
                            .InfoText = "Daten werden exportiert... Bitte warten..."
                            .MaxValue = ObservationCounter
                            .Value = 0
                            .Refresh()
                        End With
                    End If

                ' The SDF modes take the GUID chunks from Observations.Querys unchanged.
                Case Else
                    For Each s As String In Observations.Querys
                        GUID_Orte_To_Map.Add(s)
                    Next
            End Select

            ' Each stored list is substituted into the base SELECT from GetBeobachtungenSQL; the
            ' EURING query orders by ring text and date, so a ring's records are written together
            ' in date order.
            For Each GUID_Daten_to_Map As String In GUID_Orte_To_Map
                Select Case Properties.Export_Type
                    Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                        SQLStrBeo.Clear()
                        SQLStrBeo.Append(Functions.GetBeobachtungenSQL(False))
                        SQLStrBeo.Append("WHERE tblDaten.RingnummerText IN (" & GUID_Daten_to_Map & ") ORDER BY tblDaten.RingnummerText, tblDaten.Datum")

                    Case Else
                        SQLStrBeo.Clear()
                        SQLStrBeo.Append(Functions.GetBeobachtungenSQL(False))
                        SQLStrBeo.Append("WHERE tblDaten.GUID_Daten IN (" & GUID_Daten_to_Map & ") ")
                End Select

                DSBeob = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, SQLStrBeo.ToString, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
                If DSBeob Is Nothing Then Continue For
                If DSBeob.Tables(0).Rows.Count = 0 Then Continue For
                For Each DRBeob As DataRow In DSBeob.Tables(0).Rows
                    ' In the main pass the dialog value is set to the running _NumWorkDone instead
                    ' of being stepped.
                    _NumWorkDone += 1
                    If _Progress IsNot Nothing Then _Progress.Value = _NumWorkDone
                    WorkCounter += 1
                    If WorkCounter > 10 Then
                        System.Windows.Forms.Application.DoEvents()
                        WorkCounter = 0
                    End If

                    ' Records with ID_Qualitaet 1 or 3 are not written.
                    Select Case NZ(DRBeob.Item("ID_Qualitaet"), 0)
                        Case 1, 3
                            Continue For
                    End Select

                    ' clsBeobs is a single instance reloaded from each row; a row FromRow cannot
                    ' load is skipped.
                    If Not clsBeobs.FromRow(DRBeob) Then Continue For

                    Select Case Properties.Export_Type
                        Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_EURING_2000_Plus
                            ' Each EURING record produces one line; the writer is created here
                            ' only if it was not opened before the loop.
                            OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.EURING_2000_Plus, False)
                            If TWBeringungen Is Nothing Then TWBeringungen = New StreamWriter(FileName)
                            TWBeringungen.WriteLine(OutLine)

                        Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF
                            ' An empty converter line skips the rest of the row, including GUID
                            ' registration and the cancel check; for Umberingung an empty ringing
                            ' line also suppresses the recovery line.
                            Select Case clsBeobs.ID_FundTyp
                                Case BaseClasses.clsEnums.eFundTyp.Beringung
                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWBeringungen.WriteLine(OutLine)

                                Case BaseClasses.clsEnums.eFundTyp.Umberingung
                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_Beringungen, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWBeringungen.WriteLine(OutLine)

                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWWiederfunde.WriteLine(OutLine)

                                Case Else
                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_Wiederfunde, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWWiederfunde.WriteLine(OutLine)

                            End Select

                        ' Same routing as for Beobachtungen_SDF, using the _4 line formats.
                        Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4
                            Select Case clsBeobs.ID_FundTyp
                                Case BaseClasses.clsEnums.eFundTyp.Beringung
                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWBeringungen.WriteLine(OutLine)

                                Case BaseClasses.clsEnums.eFundTyp.Umberingung
                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Beringungen, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWBeringungen.WriteLine(OutLine)

                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWWiederfunde.WriteLine(OutLine)

                                Case Else
                                    OutLine = Converter.BeobachtungToLine(clsBeobs, clsEnums.eTypeBirdBaseSDF.BeriHidd_4_Wiederfunde, False)
                                    If OutLine.Trim = "" Then Continue For

                                    TWWiederfunde.WriteLine(OutLine)

                            End Select
                    End Select

                    ' Only rows that reach this point contribute their GUID_Daten, and only when
                    ' the result set has that column.
                    OldGUID_Daten = ""
                    If DRBeob.Table.Columns.Contains("GUID_Daten") Then OldGUID_Daten = NZ(DRBeob.Item("GUID_Daten"), "").ToString
                    If Not OldGUID_Daten.Trim = "" Then
                        GUIDs_Daten.Add(OldGUID_Daten)
                    End If

                    ' Cancel in the main pass: the writers are closed first so StopExport(True)
                    ' can delete the files, then True is returned so DoExport does not repeat the
                    ' cleanup.
                    If WorkState = clsEnums.eExportState.CancelQuestioned Then
                        If TWBeringungen Is Nothing Then
                        Else
                            TWBeringungen.Close()
                        End If

                        If TWWiederfunde Is Nothing Then
                        Else
                            TWWiederfunde.Close()
                        End If

                        StopExport(True)
                        WorkState = clsEnums.eExportState.NoWork
                        RaiseEvent WorkCanceled()

                        Return True
                    End If
                Next
            Next

            ' Releases the DataSet of the last batch.
            Call DisposeDataset(DSBeob)
            ' Writers are closed before the GUIDs are registered and the dialog is closed.
            If TWBeringungen Is Nothing Then
            Else
                TWBeringungen.Close()
            End If

            If TWWiederfunde Is Nothing Then
            Else
                TWWiederfunde.Close()
            End If

            ' Registers the collected GUIDs under GUID_Export.
            Application.NetObjects.Functions.AddGUIDsDatenToExport(Application, GUIDs_Daten, _GUID_Export)

            Call StopExport()
            WorkState = clsEnums.eExportState.NoWork

            RaiseEvent WorkDone()

            ' MappingOk is not changed after its declaration, so a completed run returns True.
            Return MappingOk
        Catch ex As Exception
            Throw New Exception("DoExport_Beobachtungen war nicht erfolgreich.", ex)

        Finally
            ' Runs on success, cancellation and failure alike.
            Application.NetObjects.Functions.MappingRegionen_Clear()

            If TWBeringungen Is Nothing Then
            Else
                TWBeringungen.Dispose()
                TWBeringungen = Nothing
            End If

            If TWWiederfunde Is Nothing Then
            Else
                TWWiederfunde.Dispose()
                TWWiederfunde = Nothing
            End If
        End Try
    End Function
#End Region

#Region "Form _Progress functions"
    ''' <summary>
    ''' Asks for confirmation; on Yes it only sets CancelQuestioned and closes the dialog, and the
    ''' running export loop sees the flag at its next check and does the cleanup. On No nothing
    ''' changes.
    ''' </summary>
    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        If Windows.Forms.MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            WorkState = clsEnums.eExportState.CancelQuestioned

            ' The form is closed but _Progress still refers to it until StopExport clears the
            ' field, so later PerformStep calls in the running loop still find a non-Nothing
            ' reference.
            _Progress.CloseProgress()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
#End Region
End Class
