' Imports fish survey data from an Access source file into the application's target database.
' StartImport opens and checks the source, counts the rows to import, sets up the parent-site
' search and the progress form, then calls ImportData. ImportData first makes sure two fixed group
' locations exist, then walks the selected sample sites. Each site becomes or updates a location,
' then gets a survey record with its details and one observation per catch-protocol row. Caches of
' species, observers and reference values are kept in fields for the object's lifetime, so later
' rows skip repeated lookups, and a cancel request from the progress form is checked once per
' site.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Properties, FileName, GUID_User and GUID_Import should be set before StartImport, because the
''' import reads Properties.FischkatasterWhereClause, UpdateProbestellenzuordnung and PufferToleranz
''' without a Nothing check.
''' </summary>
Public Class clsImport_FischartenKataster

#Region "Membervariables"
  Private _App As clsApplication
  ''' <summary>
  ''' Connection to the source Access file. StartImport opens it and closes it in its Finally block,
  ''' and every read of the source tables goes through it.
  ''' </summary>
  Private _CnnFische As OleDbConnection = Nothing
  Private _ShowProgress As Boolean = True
  ''' <summary>
  ''' Declared WithEvents so that _Progress_CancelClicked receives the form's cancel clicks. It
  ''' exists only while an import runs with ShowProgress set, and it is set to Nothing after it is
  ''' closed.
  ''' </summary>
  Private WithEvents _Progress As Standard.Components.Forms.frmProgress
  Private _MultiImport As clsMultiImport = Nothing

  ''' <summary>
  ''' Maps a source fish species ID (fpFischart) to a target ID_Art, so each species is resolved
  ''' only once per import object and later catch rows of the same species take the first lookup
  ''' stage.
  ''' </summary>
  Private _Mapping_Arten As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)
  ''' <summary>
  ''' Maps an institution name to the observer GUID created for it in this run. The empty name is a
  ''' valid key, so every site without an institution shares one observer.
  ''' </summary>
  Private _Mapping_Beobachter As Dictionary(Of String, String) = New Dictionary(Of String, String)
  ''' <summary>
  ''' Key is the detail enum value as a number, an underscore and the trimmed, upper-cased raw
  ''' source value, for example "12_T". The value is the resolved ID_URef, or 0 when no list entry
  ''' matched, so failed lookups are cached too.
  ''' </summary>
  Private _Mapping_IDURef As Dictionary(Of String, Integer) = New Dictionary(Of String, Integer)
  ''' <summary>
  ''' Same keys as _Mapping_IDURef. Holds the text written as Wert when no reference ID was found:
  ''' the catalogue text when the raw value was a numeric catalogue key, otherwise the raw value.
  ''' </summary>
  Private _Mapping_Werte As Dictionary(Of String, String) = New Dictionary(Of String, String)

  Private _Mapping As clsMapping = Nothing
  ''' <summary>
  ''' Location currently being imported, replaced by a new object for every sample site.
  ''' </summary>
  Private _Ort As clsOrt = Nothing
  ''' <summary>
  ''' Created on the first site and then reused; each further site only switches its GUID_Aufnahme.
  ''' </summary>
  Private _Aufnahme As clsAufnahme = Nothing
  Private _FileName As String
  Private _Properties As clsImport_FischartenKataster_Properties = Nothing
  ''' <summary>
  ''' Built in StartImport and used by Import_Probestelle to find the closest parent location for a
  ''' site point.
  ''' </summary>
  Private _ShapeFilter_Orte As clsSpatialQuery_Orte
  ''' <summary>
  ''' When False, existing sites, surveys and observations keep their data. An existing site may
  ''' still have its parent reassigned and stored.
  ''' </summary>
  Private _OverwriteData As Boolean = True
  Private _GUID_User As String = ""
  Private _GUID_Import As String = ""

  Private _ImportErrors As New List(Of Standard.Components.clsLogItem)
  Private _ImportState As New clsImportStat
  ''' <summary>
  ''' Moves from NoImport to InProgress in ImportData. The cancel handler may set CancelQuestioned,
  ''' and the loop or ImportData sets NoImport again when it ends.
  ''' </summary>
  Private _WorkState As clsEnums.eImportState = clsEnums.eImportState.NoImport
  Private _CancelQuery As Boolean = False
#End Region

#Region "Constructor"
  Public Sub New(Application As clsApplication)
    _App = Application
  End Sub
#End Region

#Region "Properties"
  ''' <summary>
  ''' Created on first use with a flush interval of 100, so queued observations are written in
  ''' batches instead of one by one.
  ''' </summary>
  Private ReadOnly Property MultiImport() As clsMultiImport
    Get
      If _MultiImport Is Nothing Then
        _MultiImport = New clsMultiImport(_App)
        _MultiImport.FlushIntervall_MultiInsert = 100
        _MultiImport.UpdateOrtsdaten = True
      End If
      Return _MultiImport
    End Get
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
  ''' Created lazily on the first catch row that needs a Nachweistyp mapping.
  ''' </summary>
  Private ReadOnly Property Mapping As clsMapping
    Get
      If _Mapping Is Nothing Then _Mapping = New clsMapping(_App)
      Return _Mapping
    End Get
  End Property

  ''' <summary>
  ''' One entry per sample site row that could not be imported. Its first value is NumPS, the
  ''' one-based position of the row in the source result.
  ''' </summary>
  Public ReadOnly Property ImportErrors() As List(Of Standard.Components.clsLogItem)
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
  ''' The value must not be Nothing, because the setter trims it.
  ''' </summary>
  Public Property GUID_Import() As String
    Get
      Return _GUID_Import
    End Get
    Set(ByVal value As String)
      _GUID_Import = value.Trim
    End Set
  End Property

  Public Property GUID_User() As String
    Get
      Return _GUID_User
    End Get
    Set(ByVal value As String)
      _GUID_User = value.Trim
    End Set
  End Property


  Public Property Properties As clsImport_FischartenKataster_Properties
    Get
      Return _Properties
    End Get
    Set(ByVal value As clsImport_FischartenKataster_Properties)
      _Properties = value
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

  Public Property OverwriteData() As Boolean
    Get
      Return _OverwriteData
    End Get
    Set(ByVal value As Boolean)
      _OverwriteData = value
    End Set
  End Property

  ''' <summary>
  ''' The source file path, trimmed. A Nothing value cannot be assigned because Trim is called on
  ''' it.
  ''' </summary>
  Public Property FileName() As String
    Get
      Return _FileName
    End Get
    Set(ByVal value As String)
      _FileName = value.Trim
    End Set
  End Property

  Public Property WorkState() As clsEnums.eImportState
    Get
      Return _WorkState
    End Get
    Set(ByVal value As clsEnums.eImportState)
      _WorkState = value
    End Set
  End Property

  ''' <summary>
  ''' Set by StartImport from the count query, and used as the maximum of the progress form.
  ''' </summary>
  Public ReadOnly Property NumToWork() As Integer
    Get
      Return _ImportState.NumToWork
    End Get
  End Property

  Public ReadOnly Property NumWorkDone() As Integer
    Get
      Return _ImportState.NumDone
    End Get
  End Property

#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Checks run in order: source connection, target connection, required tables, row count. Any
  ''' failed check or exception returns Cancel. ImportData shows its own errors and does not
  ''' rethrow, so Successful here means only that the import was run; the outcome is reported
  ''' through WorkDone, WorkCanceled and ImportErrors.
  ''' </summary>
  Public Function StartImport() As clsEnums.eImportResult
    Dim sFehlendeTabellen As String = ""
    Dim NumData As Integer = 0

    Try
      _CnnFische = _App.NetObjects.Access.ConnectDataBase_File(_FileName, "", False, True)
      If _CnnFische Is Nothing Then
        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es besteht keine Verbindung zur Quell-Datenbank (Fischartenkataster).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        StartImport = clsEnums.eImportResult.Cancel
        Exit Function
      End If

      ' An early Exit Function after this point still reaches the Finally block, so the source
      ' connection is closed on every path.
      _App.NetObjects.Access.OpenConnection(_CnnFische)

      If _App.Database.OLEDBConnection Is Nothing Then
        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Es besteht keine Verbindung zur Ziel-Datenbank (MultiBaseCS).", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        StartImport = clsEnums.eImportResult.Cancel
        Exit Function
      End If

      ' sFehlendeTabellen comes back as a newline-separated list of every missing table, not just
      ' the first.
      If Not CheckTables(sFehlendeTabellen) Then
        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Beim Prüfen der Datenbankstruktur wurden nicht alle benötigten Tabellen gefunden:" & vbNewLine & vbNewLine & sFehlendeTabellen, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        StartImport = clsEnums.eImportResult.Cancel
        Exit Function
      End If

      ' Uses the same FROM clause, joins and where clause as the SELECT in Import_Probestellen, so
      ' the progress maximum equals the number of rows the loop walks. Because of the inner join
      ' on gebiets_kz, sites without a matching area row are neither counted nor imported.
      NumData = _App.NetObjects.Access.DCount(_CnnFische, "*", "probestelle INNER JOIN gebiets_kz ON probestelle.psGebiets_kz = gebiets_kz.gID LEFT OUTER JOIN abschnitt ON probestelle.psAbschnitt = abschnitt.aID LEFT OUTER JOIN wasserkoerper ON abschnitt.aWasserkoerper = wasserkoerper.wkID", Properties.FischkatasterWhereClause, 0, Nothing, True)
      If NumData = 0 Then
        MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & "Die angegebene Datenbank enthält keine importierbaren Daten.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        StartImport = clsEnums.eImportResult.Cancel
        Exit Function
      End If

      _ImportState.NumToWork = NumData
      _ShapeFilter_Orte = New clsSpatialQuery_Orte(_App)
      With _ShapeFilter_Orte
        .Application = _App
        ' Restricts the closest-parent search to locations that are not deleted, carry Ortstyp 17
        ' and have geometry type 3.
        .WhereClause = "Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=17) AND Geometrietyp=3"
      End With

      ' The form is shown with the main window as owner. DoEvents lets it paint before the long
      ' loop, and the DoEvents calls inside the loop let cancel clicks reach the handler.
      If _ShowProgress Then
        _Progress = New Standard.Components.Forms.frmProgress(False)
        With _Progress
          .AllowCancel = True
          .Title = _App.Version.AppTitle
          .MinValue = 0
          .MaxValue = NumToWork
          .Value = 0
          .Increment = 1
          .InfoText = "Fischartenkataster-Daten werden importiert... Bitte warten..."
          .Show(_App.System.MainWindow)
          .Refresh()
        End With
        System.Windows.Forms.Application.DoEvents()
      End If

      ImportData()
      StartImport = clsEnums.eImportResult.Successful

    Catch ex As Exception
      MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      StartImport = clsEnums.eImportResult.Cancel
    Finally
      ' Runs on success, on early exits and after exceptions alike.
      If _CnnFische IsNot Nothing Then _CnnFische.Close()
    End Try
  End Function
#End Region

#Region "Private Methods"
  ''' <summary>
  ''' Checks all six tables even after a miss, so the message can list every gap. For example, if
  ''' fangprot and einrichtung are absent, the function returns False and the list is "fangprot" and
  ''' "einrichtung", each followed by a line break.
  ''' </summary>
  Private Function CheckTables(ByRef sFehlendeTabellen As String) As Boolean
    Dim CurTable As String = ""

    CheckTables = True
    For TableUnion As Integer = 1 To 6
      Select Case TableUnion

        Case 1
          CurTable = "gebiets_kz"

        Case 2
          CurTable = "wasserkoerper"

        Case 3
          CurTable = "abschnitt"

        Case 4
          CurTable = "probestelle"

        Case 5
          CurTable = "fangprot"

        Case 6
          CurTable = "einrichtung"

      End Select

      If Not _App.NetObjects.Access.ExistTable(_CnnFische, CurTable, Nothing, False) Then
        CheckTables = False
        sFehlendeTabellen = sFehlendeTabellen & CurTable & vbNewLine
      End If
    Next
  End Function

  ''' <summary>
  ''' Master locations are created before the sites, because Import_Probestelle uses the
  ''' unassigned-sites group as its fallback parent. WorkDone is raised only when the state is still
  ''' not NoImport, which skips it after a cancel, since the loop has then set NoImport and raised
  ''' WorkCanceled.
  ''' </summary>
  Private Sub ImportData()
    Try
      If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
      ' When the stats object does not ask for a transaction, the target's pending transaction is
      ' committed before anything is written.
      If Not _ImportState.UseTransaction Then _App.Database.CommitTransaction()

      _ImportState.NumDone = 0
      _WorkState = clsEnums.eImportState.InProgress

      Import_Master_Orte()
      Import_Probestellen()

      If Not _WorkState = clsEnums.eImportState.NoImport Then
        _WorkState = clsEnums.eImportState.NoImport
        If _Progress IsNot Nothing Then
          _Progress.CloseProgress()
          _Progress = Nothing
        End If
        RaiseEvent WorkDone()
      End If

    Catch ex As Exception
      ' On an exception the state is reset and the progress form closed, but no event is raised.
      _WorkState = clsEnums.eImportState.NoImport
      If _Progress IsNot Nothing Then
        _Progress.CloseProgress()
        _Progress = Nothing
      End If
      MessageBox.Show("Es ist ein Fehler aufgetreten:" & vbNewLine & vbNewLine & ex.Message, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Try
  End Sub

  ''' <summary>
  ''' Creates each of the two fixed group locations only when loading it by GUID gives ID_Ort 0. The
  ''' second group is a child of the first, so the order matters. The function always returns True.
  ''' </summary>
  Private Function Import_Master_Orte() As Boolean
    Dim Ort As clsOrt = Nothing

    Ort = New clsOrt(_App, "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}", False)
    If Ort.ID_Ort = 0 Then
      With Ort
        .Ortsbezeichnung = "Gewässer"
        .GUID_Parent = "{0D2CA10C-6EA3-4AE6-8206-83D153A03D1C}"
        .Flag_Group = True
        .Flag_Visible = True
        .Store()
      End With
    End If

    Ort = New clsOrt(_App, "{279CA18A-72CD-42F2-9169-01E9916811BB}", False)
    If Ort.ID_Ort = 0 Then
      With Ort
        .Ortsbezeichnung = "- Probestellen ohne Zuordnung -"
        .GUID_Parent = "{AC9626CF-C1EC-4DCF-9079-E52DE88A76CF}"
        .Flag_Group = True
        .Flag_Visible = True
        .Store()
      End With
    End If

    Import_Master_Orte = True
  End Function

  ''' <summary>
  ''' Loads every selected sample site with its area, water body and section data, and processes the
  ''' rows one by one. It returns False when the query fails or finds no rows, and True after the
  ''' loop ends normally. A cancel leaves through Exit Function, which returns the default False.
  ''' </summary>
  Private Function Import_Probestellen() As Boolean
    Dim mySQL As StringBuilder = New StringBuilder
    Dim myFischkat As DataSet = Nothing
    Dim strGUID_Ort As String = ""
    Dim strGUID_Aufnahme As String = ""
    Dim strGUID_Beobachter As String = ""
    Dim NumPS As Integer = 0
    Dim CurrProbestellennummer As String = ""

    If _App.Database.OLEDBConnection Is Nothing Then Exit Function
    If _CnnFische Is Nothing Then Exit Function

    mySQL.Append("SELECT probestelle.*, gebiets_kz.gGewaesser, wasserkoerper.wkGebietsKz, wasserkoerper.wkNummer, ")
    mySQL.Append("wasserkoerper.wkBezeichnung, abschnitt.aBezeichnung, abschnitt.aOrdnung ")
    mySQL.Append("FROM probestelle ")
    mySQL.Append("INNER JOIN gebiets_kz ON probestelle.psGebiets_kz = gebiets_kz.gID ")
    mySQL.Append("LEFT OUTER JOIN abschnitt ON probestelle.psAbschnitt = abschnitt.aID ")
    mySQL.Append("LEFT OUTER JOIN wasserkoerper ON abschnitt.aWasserkoerper = wasserkoerper.wkID ")

    ' The configured clause is appended without changes, so it must be valid SQL for the source
    ' database.
    If Properties.FischkatasterWhereClause.Trim <> "" Then
      mySQL.Append("WHERE " & Properties.FischkatasterWhereClause.Trim)
    End If

    myFischkat = _App.NetObjects.Access.GetDataSet(_CnnFische, mySQL.ToString, 0, False, Nothing, True, 0)
    If myFischkat Is Nothing Then
      Import_Probestellen = False
      Exit Function
    End If
    If myFischkat.Tables(0).Rows.Count = 0 Then
      Import_Probestellen = False
      Exit Function
    End If

    For Each myRow As DataRow In myFischkat.Tables(0).Rows
      ' Counted before the cancel check and the validation, so NumPS in the error log matches the
      ' row position even for skipped rows.
      NumPS = NumPS + 1
      ' Cancel is only checked here, so a site that is already running, including its catches,
      ' finishes before the import stops.
      If _WorkState = clsEnums.eImportState.CancelQuestioned Then
        _WorkState = clsEnums.eImportState.NoImport
        If _Progress IsNot Nothing Then
          _Progress.CloseProgress()
          _Progress = Nothing
        End If
        RaiseEvent WorkCanceled()
        Exit Function
      End If

      ' Reset per row so that GUIDs from the previous site cannot reach this site's survey or
      ' catches.
      strGUID_Ort = ""
      strGUID_Aufnahme = ""
      strGUID_Beobachter = ""

      CurrProbestellennummer = ""
      ' psNummer is preferred, and psProbestellennr is used only when psNummer is null or blank. A
      ' site without either number is logged and counted but not imported.
      CurrProbestellennummer = NZ(myRow("psNummer"), "")
      If CurrProbestellennummer.Trim = "" Then CurrProbestellennummer = NZ(myRow("psProbestellennr"), "")
      If CurrProbestellennummer.Trim = "" Then
        _ImportErrors.Add(New Standard.Components.clsLogItem(NumPS, "Probestellen-Nr", "", "Fehler beim Import der Probestelle (ProbestelleNr ist leer)", 0, True))
        _ImportState.WorkStep(False, False)
        If _Progress IsNot Nothing Then
          _Progress.Value = _ImportState.NumDone
          System.Windows.Forms.Application.DoEvents()
        End If
        Continue For
      End If
      ' Return code 0 means the site could not be imported, 1 means the site was stored and
      ' strGUID_Ort holds its GUID, and 2 means an existing site was kept without overwrite.
      Select Case Import_Probestelle(myRow, CurrProbestellennummer, strGUID_Ort)
        Case 0
          _ImportErrors.Add(New Standard.Components.clsLogItem(NumPS, "Probestellen-Nr", NZ(myRow("psProbestellennr"), ""), "Fehler beim Import der Probestelle", 0, True))
          _ImportState.WorkStep(False, False)
          If _Progress IsNot Nothing Then
            _Progress.Value = _ImportState.NumDone
            System.Windows.Forms.Application.DoEvents()
          End If

        Case 1
          ' The survey must come first: it returns GUID_Aufnahme and GUID_Beobachter, which become
          ' the group and the observer of every catch observation.
          Import_Aufnahme(myRow, strGUID_Ort, strGUID_Aufnahme, strGUID_Beobachter)
          Import_Fangprotokoll(myRow, strGUID_Ort, strGUID_Aufnahme, strGUID_Beobachter)
          _ImportState.WorkStep(True, True)
          If _Progress IsNot Nothing Then
            _Progress.Value = _ImportState.NumDone
            System.Windows.Forms.Application.DoEvents()
          End If

        ' A kept site is counted with the same WorkStep flags as a failure, but without an error
        ' entry.
        Case 2
          _ImportState.WorkStep(False, False)
          If _Progress IsNot Nothing Then
            _Progress.Value = _ImportState.NumDone
            System.Windows.Forms.Application.DoEvents()
          End If
      End Select
    Next myRow
    Import_Probestellen = True
  End Function

  ''' <summary>
  ''' Finds an existing location whose RefID equals the site number, fixes its parent, and writes
  ''' its name, height, water and point geometry. The Access branch compares upper-cased values; the
  ''' other branch compares the trimmed RefID directly. Single quotes in the number are doubled to
  ''' keep the SQL literal intact.
  ''' </summary>
  Private Function Import_Probestelle(ByVal oRow As DataRow, ByVal ProbestelleNr As String, ByRef GUID_Ort As String) As Integer
    Dim GUID_Parent As String = ""
    Dim dX As Double, dY As Double
    Dim WasserkoerperName As String, AbschnittName As String, ID_Client As String


    Select Case _App.Database.DBMS
      Case eDBMS.eAccess, eDBMS.eAccess
        GUID_Ort = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND RTRIM(LTRIM(UPPER(RefID)))=UPPER('" & ProbestelleNr.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

      Case Else
        GUID_Ort = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Ort", "tblGeometrie", "Flag_Deleted=0 AND RTRIM(LTRIM(RefID))='" & ProbestelleNr.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

    End Select


    ' With no match, GUID_Ort is empty and the object stands for a new location. Only an existing
    ' record (ID_Ort > 0) keeps its current parent as a starting point.
    _Ort = New clsOrt(_App, GUID_Ort, False)
    If _Ort.ID_Ort > 0 Then GUID_Parent = _Ort.GUID_Parent

    dX = NZ(oRow("psUTM_R"), 0)
    dY = NZ(oRow("psUTM_H"), 0)
    ' A zero in either coordinate counts as missing and gives return code 0.
    If dX = 0 OrElse dY = 0 Then Return 0
    ' The code below treats dX and dY as values in reference 4326 after this call, both for the
    ' parent search and for the stored geometry.
    If Not _App.NetObjects.Projection.ProjectPoint(dX, dY, 25833, 4326) Then Return 0

    ' The parent is searched again when the option asks for it, when the site has no parent, or
    ' when it still sits in the unassigned-sites group, so sites parked earlier get a new chance
    ' on each import. If nothing lies within PufferToleranz, the site goes to that group.
    If _Properties.UpdateProbestellenzuordnung Or GUID_Parent.Trim = "" Or GUID_Equal("{279CA18A-72CD-42F2-9169-01E9916811BB}", GUID_Parent) Then
      GUID_Parent = _ShapeFilter_Orte.Filter_Closest(_App.NetObjects.CreatePoint(dX, dY), 4326, _Properties.PufferToleranz)
      If GUID_Parent.Trim = "" Then GUID_Parent = "{279CA18A-72CD-42F2-9169-01E9916811BB}"
      _Ort.GUID_Parent = GUID_Parent
    End If

    ' Existing site and no overwrite: only the parent change is stored. New sites have an empty
    ' GUID, so they always continue below.
    If Not _OverwriteData And _Ort.GUID_Ort.Trim <> "" Then
      _Ort.Store()
      Return 2
    End If

    ' Name example: wkBezeichnung "Bach", wkNummer "W1", aOrdnung "2", aBezeichnung "Oberlauf",
    ' psProbestrecke "P3" gives "Bach (W1)", then "Bach (W1) Abschnitt 2", then "Bach (W1)
    ' Abschnitt 2 (Oberlauf)", then "Bach (W1) Abschnitt 2 (Oberlauf), P3". Section and water body
    ' come from outer joins, so they may be null and are then read as "".
    With _Ort
      .GUID_Import = _GUID_Import
      .GUID_User = _GUID_User
      .Nummer = ProbestelleNr
      .RefID = ProbestelleNr
      If IsNumber(NZ(oRow("psHoehenlage"), 0)) Then .Hoehe = NZ(oRow("psHoehenlage"), 0)
      .Gewaesser = NZ(oRow("gGewaesser"), "")

      WasserkoerperName = NZ(oRow("wkBezeichnung"), "")
      ID_Client = NZ(oRow("wkNummer"), "")
      If ID_Client.Trim <> "" Then WasserkoerperName = (WasserkoerperName & " (" & ID_Client & ")").Trim

      ID_Client = NZ(oRow("aOrdnung"), "")
      ' Section order "0" is treated like no order and is left out of the name.
      If ID_Client.Trim <> "" And ID_Client <> "0" Then WasserkoerperName = (WasserkoerperName & " Abschnitt " & ID_Client).Trim

      AbschnittName = NZ(oRow("aBezeichnung"), "")
      If AbschnittName <> "" Then WasserkoerperName = (WasserkoerperName & " (" & AbschnittName & ")").Trim

      ID_Client = NZ(oRow("psProbestrecke"), "")
      If WasserkoerperName.Trim <> "" Then
        If ID_Client <> "" Then WasserkoerperName = (WasserkoerperName & ", " & ID_Client).Trim
      Else
        ' With no water body or section text, the name is only the Probestrecke value, which may
        ' itself be "".
        WasserkoerperName = ID_Client
      End If
      .Ortsbezeichnung = WasserkoerperName

      ' The point already holds projected coordinates, so the geometry is stored in 4326.
      .SetNewGeometry(_App.NetObjects.CreatePoint(dX, dY), 4326, True)
      .Store()

      ' Read after Store, so a newly created location hands its GUID back to the caller through
      ' the ByRef parameter.
      GUID_Ort = .GUID_Ort
    End With

    Return 1
  End Function

  ''' <summary>
  ''' Keeps one survey per location for this add-in type: it looks up the existing one by GUID_Ort
  ''' and type, links an observer derived from the site's institution, and stores the survey only
  ''' when overwriting or when it is new. Details are written only after such a store. The function
  ''' always returns True.
  ''' </summary>
  Private Function Import_Aufnahme(ByVal oRow As DataRow, ByVal GUID_Ort As String, ByRef GUID_Aufnahme As String, ByRef GUID_Beobachter As String) As Boolean
    Dim ID_Einrichtung As Integer
    Dim EinrichtungName As String = ""
    Dim Beobachter As clsBeobachter = Nothing

    GUID_Beobachter = ""

    ' No match gives "", which the store below treats as a new survey.
    GUID_Aufnahme = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Aufnahme", "tblAufnahme", "GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ID_Aufnahmetyp=" & BaseClasses.clsEnums.eAddInType.MOF_Fischkataster, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

    ID_Einrichtung = NZ(oRow("psEinrichtung_B"), 0)
    ' An institution ID of 0 or an unknown ID leaves the name "", which maps to the shared
    ' observer for the empty name.
    If ID_Einrichtung <> 0 Then EinrichtungName = NZ(_App.NetObjects.Access.DLookup(_CnnFische, "erBezeichnung", "einrichtung", "erID=" & ID_Einrichtung, 0, Nothing, True), "").ToString

    ' A new observer record is created once for each institution name not yet seen by this import
    ' object, and later sites reuse its GUID from the cache.
    If Not _Mapping_Beobachter.ContainsKey(EinrichtungName) Then
      Beobachter = New clsBeobachter(_App, EinrichtungName, "", "")
      Beobachter.GUID_Import = GUID_Import
      Beobachter.Store(False, False)
      GUID_Beobachter = Beobachter.GUID_Beobachter
      _Mapping_Beobachter.Add(EinrichtungName, GUID_Beobachter)

    Else
      GUID_Beobachter = _Mapping_Beobachter(EinrichtungName)
    End If

    If _Aufnahme Is Nothing Then
      _Aufnahme = New clsAufnahme(_App, GUID_Aufnahme)
    Else
      _Aufnahme.GUID_Aufnahme = GUID_Aufnahme
    End If

    With _Aufnahme
      .GUID_Ort = GUID_Ort
      .GUID_User = _GUID_User
      .GUID_Import = _GUID_Import

      ' The date is set only when the source value is a valid date; null becomes 0, which fails
      ' IsDate.
      If IsDate(NZ(oRow("psDatum"), 0)) Then .Datum = NZ(oRow("psDatum"), 0)
      .ID_Aufnahmetyp = BaseClasses.clsEnums.eAddInType.MOF_Fischkataster
      .GUID_Beobachter = GUID_Beobachter

      If _OverwriteData Or .GUID_Aufnahme.Trim = "" Then

        .Store()
        ' Hands the stored GUID back so that Import_Fangprotokoll groups the catches under this
        ' survey.
        GUID_Aufnahme = .GUID_Aufnahme.Trim
        If GUID_Aufnahme.Trim <> "" Then Import_Details(oRow, .GUID_Aufnahme)
      End If
    End With

    Return True
  End Function

  ''' <summary>
  ''' Copies site columns into survey detail records, one per enum value with a mapped source
  ''' column. Two pairs share a column: Hamen_Bezeichnung and Wahl_Hamen_Bez both read psFanggeraet,
  ''' and Hauptgewässertyp and Seeabfluß both read psGwTypbez. Enum values mapped to "" are skipped.
  ''' The function returns True once the loop ends.
  ''' </summary>
  Private Function Import_Details(ByVal oRow As DataRow, ByVal GUID_Aufnahme As String) As Boolean
    Dim myDetail As clsAufnahmeDetail
    Dim strFischkatField As String
    Dim myCurValue As String
    Dim CurMappingIDURef As String
    Dim CurID_URef As Integer

    For Each CurDetail As Integer In [Enum].GetValues(GetType(BaseClasses.clsEnums.eFischkatasterFields))
      Select Case CurDetail
        Case BaseClasses.clsEnums.eFischkatasterFields.Bewuchs_Tiefe
          strFischkatField = "psBeeintr"

        Case BaseClasses.clsEnums.eFischkatasterFields.Bezugsstelle
          strFischkatField = "psBetreff"

        Case BaseClasses.clsEnums.eFischkatasterFields.Bewirtschaftungsart
          strFischkatField = "psBewirtart"

        Case BaseClasses.clsEnums.eFischkatasterFields.Blockstein
          strFischkatField = ""

        Case BaseClasses.clsEnums.eFischkatasterFields.Bodengrund
          strFischkatField = "psBewuchs"

        Case BaseClasses.clsEnums.eFischkatasterFields.Erfassungskategorie
          strFischkatField = "psErfass_Kat"

        Case BaseClasses.clsEnums.eFischkatasterFields.Fanggerät
          strFischkatField = "psFangmethode"

        Case BaseClasses.clsEnums.eFischkatasterFields.Gewässerbreite_Aufnahme
          strFischkatField = "psGwBreite_eff"

        Case BaseClasses.clsEnums.eFischkatasterFields.Gewässerstrecke_Aufnahme
          strFischkatField = "psGwStrecke_eff"

        Case BaseClasses.clsEnums.eFischkatasterFields.Hamen_Bezeichnung
          strFischkatField = "psFanggeraet"

        Case BaseClasses.clsEnums.eFischkatasterFields.Hamen_Fangquote
          strFischkatField = "psFangquote"

        Case BaseClasses.clsEnums.eFischkatasterFields.Hamen_Gewicht
          strFischkatField = ""

        Case BaseClasses.clsEnums.eFischkatasterFields.Hamen_Koordinaten
          strFischkatField = ""

        Case BaseClasses.clsEnums.eFischkatasterFields.Hamen_Laenge
          strFischkatField = ""

        Case BaseClasses.clsEnums.eFischkatasterFields.Hauptfluss
          strFischkatField = "psFischreg"

        Case BaseClasses.clsEnums.eFischkatasterFields.Hauptgewässertyp
          strFischkatField = "psGwTypbez"

        Case BaseClasses.clsEnums.eFischkatasterFields.Höhenlage
          strFischkatField = "psHoehenlage"

        Case BaseClasses.clsEnums.eFischkatasterFields.Leitfähigkeit
          strFischkatField = "psLeitfaehigkeit"

        Case BaseClasses.clsEnums.eFischkatasterFields.Mittlere_Breite
          strFischkatField = "psGwBreite"

        Case BaseClasses.clsEnums.eFischkatasterFields.Mittlere_Tiefe
          strFischkatField = "psGwTiefe"

        Case BaseClasses.clsEnums.eFischkatasterFields.Mittlere_Wassertemperatur
          strFischkatField = "psWassertemp"

        Case BaseClasses.clsEnums.eFischkatasterFields.Morphologischer_Linienführung
          strFischkatField = "psLinienfuehrung"

        Case BaseClasses.clsEnums.eFischkatasterFields.Ökologischer_Hauptgewässertyp
          strFischkatField = "psOekowert"

        Case BaseClasses.clsEnums.eFischkatasterFields.Querverbauung
          strFischkatField = "psQuerverbauung"

        Case BaseClasses.clsEnums.eFischkatasterFields.Seeabfluß
          strFischkatField = "psGwTypbez"

        Case BaseClasses.clsEnums.eFischkatasterFields.Strömung
          strFischkatField = "psStroemung"

        Case BaseClasses.clsEnums.eFischkatasterFields.Struktur
          strFischkatField = "psStruktur"

        Case BaseClasses.clsEnums.eFischkatasterFields.Uferverbauung
          strFischkatField = "psUferverbauung"

        Case BaseClasses.clsEnums.eFischkatasterFields.Umland
          strFischkatField = "psUmland"

        Case BaseClasses.clsEnums.eFischkatasterFields.Wasserstand
          strFischkatField = "psWasserstand"

        Case BaseClasses.clsEnums.eFischkatasterFields.Wahl_Hamen_Bez
          strFischkatField = "psFanggeraet"

        Case Else
          strFischkatField = ""
      End Select

      ' Aufnahmefelder in tblAufnahmeDetails abgleichen/importieren
      If strFischkatField.Trim = "" Then Continue For
      ' Loads or creates the detail record for this survey and field.
      myDetail = New clsAufnahmeDetail(_App, GUID_Aufnahme, CurDetail)

      ' The mapped column must exist in the probestelle row, because the DataRow indexer throws
      ' for unknown column names. Null becomes "".
      myCurValue = NZ(oRow(strFischkatField), "").ToString
      Select Case CurDetail
        Case BaseClasses.clsEnums.eFischkatasterFields.Gewässerart
          ' SPECIAL-Handling - Gewässerart (Standgewässer = S, Fließgewässer = F) wird als Referenz übernommen
          '=========================================================================================================
          If myCurValue.Trim.ToUpper = "S" Then
            CurDetail = "Standgewässer"
            myDetail.ID_Referenz = eWasserkörperGewässerartTypID.Standgewässer
          End If

          If myCurValue.Trim.ToUpper = "F" Then
            CurDetail = "Fließgewässer"
            myDetail.ID_Referenz = eWasserkörperGewässerartTypID.Fliessgewässer
          End If
          myDetail.Store()

        Case BaseClasses.clsEnums.eFischkatasterFields.Querverbauung
          ' The source stores T/F flags, saved here as "1" and "0"; any other value leaves Wert as
          ' loaded before storing.
          If myCurValue.Trim.ToUpper = "T" Then myDetail.Wert = "1"
          If myCurValue.Trim.ToUpper = "F" Then myDetail.Wert = "0"
          myDetail.Store()

        Case BaseClasses.clsEnums.eFischkatasterFields.Uferverbauung
          If myCurValue.Trim.ToUpper = "T" Then myDetail.Wert = "1"
          If myCurValue.Trim.ToUpper = "F" Then myDetail.Wert = "0"
          myDetail.Store()

        Case Else
          ' Fields of type IDUREF are stored as a reference to a user list entry when one can be
          ' found; all other types store the raw text.
          Select Case myDetail.DetailField.ID_DT
            Case eDataType.IDUREF
              ' Example: detail value 12 and raw value " t " give the key "12_T". The key is built
              ' from the raw value before catalogue resolution, so equal raw values reuse the
              ' cached result.
              CurMappingIDURef = CurDetail.ToString & "_" & myCurValue.Trim.ToUpper
              CurID_URef = 0
              ' Mapping-Eintrag der Mapping-Tabelle IDURef-Liste hinzufügen
              If Not _Mapping_IDURef.ContainsKey(CurMappingIDURef) Then
                ' Prüfen, ob AccessQuell-Key (LongInteger - bzw. bei alter Version Text) => KatalogKey aufzulösen ist
                If IsNumber(myCurValue) Then
                  ' A numeric raw value is taken as a key into the source catalogue table and
                  ' replaced by its kDaten text; an unknown key gives "".
                  myCurValue = NZ(_App.NetObjects.Access.DLookup(_CnnFische, "kDaten", "katalog", "kID=" & myCurValue, 0, Nothing, True), "")
                End If

                ' Suchen des SOLL-Wertes in der IDURef-Liste
                If myCurValue.Trim <> "" Then
                  Select Case _App.Database.DBMS
                    Case eDBMS.eAccess, eDBMS.eAccess
                      ' The Access branch matches ItemValue without regard to case. For example,
                      ' the catalogue text "Sand" finds an ItemValue "SAND", and that entry's
                      ' ID_URef is cached.
                      CurID_URef = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(UPPER(ItemValue))) LIKE UPPER('" & myCurValue.Trim.Replace("'", "''") & "')", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)

                    Case Else
                      CurID_URef = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "ID_URef", "tblUserRefList", "RTRIM(LTRIM(ItemValue)) LIKE '" & myCurValue.Trim.Replace("'", "''") & "'", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
                  End Select
                End If

                ' Both caches get an entry even when CurID_URef stays 0, so the lookup runs only
                ' once per key.
                _Mapping_IDURef.Add(CurMappingIDURef, CurID_URef)
                _Mapping_Werte.Add(CurMappingIDURef, myCurValue)
              End If

              ' Feld speichern
              If _Mapping_IDURef(CurMappingIDURef) > 0 Then
                myDetail.ID_Referenz = _Mapping_IDURef(CurMappingIDURef)
                myDetail.Store()
              Else
                myDetail.Wert = _Mapping_Werte(CurMappingIDURef)
                myDetail.Store()
              End If

            Case Else
              myDetail.Wert = myCurValue
              myDetail.Store()
          End Select
      End Select
    Next
    Import_Details = True
  End Function

  ''' <summary>
  ''' Turns the catch rows of one site into fish observations. For each row it resolves the species,
  ''' finds an existing observation with the same survey, site, add-in and catch ID in tblDaten or
  ''' else tblTrash, and picks the write path from the data status. Multi-import records are queued
  ''' and flushed at the end, and existing records are stored directly. Early exits return the
  ''' default False.
  ''' </summary>
  Private Function Import_Fangprotokoll(ByVal oRow As DataRow, ByVal GUID_Ort As String, ByVal GUID_Aufnahme As String, ByVal GUID_Beobachter As String) As Boolean
    Dim mySQL As StringBuilder = New StringBuilder
    Dim myFischkat As DataSet
    Dim myArt As clsArt
    Dim myBeobachtungData As clsBeobachtungMappingData
    Dim myIBeo As clsMultiImport_Beobachtung = Nothing
    Dim myBeo As clsBeobachtung = Nothing
    Dim ID_Probestelle As Integer
    Dim ID_Fischart As Integer
    Dim ID_Art As Integer
    Dim ID_Fangprot As Integer
    Dim FischartName_DE As String
    Dim FischartName_LA As String
    Dim CurBemerkung As String = ""
    Dim CurGUID_Daten As String

    If _App.Database.OLEDBConnection Is Nothing Then Exit Function
    If _CnnFische Is Nothing Then Exit Function
    ID_Probestelle = NZ(oRow("psID"), 0)
    ' A site without psID has no catches to import.
    If ID_Probestelle = 0 Then Exit Function


    ' One clsArt object serves all species lookups of this site.
    myArt = New clsArt(_App)

    mySQL.Clear()
    mySQL.Append("SELECT fangprot.*, fischart.fBez_deutsch, fischart.fBez_latein FROM fangprot ")
    mySQL.Append("INNER JOIN fischart ON fangprot.fpFischart=fischart.fID ")
    mySQL.Append("WHERE fpProbestelle = " & ID_Probestelle)

    myFischkat = _App.NetObjects.Access.GetDataSet(_CnnFische, mySQL.ToString, 0, False, Nothing, True, 0)
    ' An empty result simply runs the loop zero times and still reaches the Flush.
    If myFischkat Is Nothing Then Return False

    For Each Row As DataRow In myFischkat.Tables(0).Rows
      ID_Fischart = NZ(Row("fpFischart"), 0)
      FischartName_DE = NZ(Row("fBez_deutsch"), "").ToString
      FischartName_LA = NZ(Row("fBez_latein"), "").ToString
      ID_Fangprot = NZ(Row("fpID"), 0)

      ID_Art = 0
      ' Example: Latin "Salmo trutta" and German "Bachforelle" give "Salmo trutta / Bachforelle".
      ' Names that are equal apart from case give the Latin name alone. An empty Latin name with
      ' German "Aal" gives " / Aal". This text is used for the placeholder species when no species
      ' is found.
      CurBemerkung = FischartName_LA
      If FischartName_DE.Trim.ToLower <> CurBemerkung.Trim.ToLower Then CurBemerkung = CurBemerkung & " / " & FischartName_DE.Trim

      ' Fischart über Mapping-Table ermitteln
      '=======================================
      If ID_Art = 0 Then
        If _Mapping_Arten.ContainsKey(ID_Fischart) Then
          ID_Art = _Mapping_Arten(ID_Fischart)
        End If
      End If

      ' Fischart über Mapping-Table Spalte ID_Fischkataster erkennen
      '==============================================================
      If ID_Art = 0 Then
        ' Stages run from cheapest to broadest: cache, mapping ID for this subsystem, Latin name,
        ' German name. A hit at any later stage is added to the cache so later rows with the same
        ' fpFischart stop at the first stage.
        If myArt.ArtFromMappingID(ID_Fischart.ToString, BaseClasses.clsEnums.eSubSystem.Fischkataster) Then
          _Mapping_Arten.Add(ID_Fischart, myArt.ID_Art)
          ID_Art = myArt.ID_Art
        End If
      End If

      ' Fischart per Name abgleichen - zuerst mit BezLatein
      '====================================================
      If ID_Art = 0 And FischartName_LA.Trim <> "" Then
        If myArt.ArtFromString(FischartName_LA, BaseClasses.clsEnums.eKategorie.Fisch, False) Then
          _Mapping_Arten.Add(ID_Fischart.ToString, myArt.ID_Art)
          ID_Art = myArt.ID_Art
        End If
      End If

      ' Fischart per Name abgleichen - Alternativ mit BezDeutsch
      '=========================================================
      If ID_Art = 0 And FischartName_DE.Trim <> "" Then
        If myArt.ArtFromString(FischartName_DE, BaseClasses.clsEnums.eKategorie.Fisch, False) Then
          _Mapping_Arten.Add(ID_Fischart.ToString, myArt.ID_Art)
          ID_Art = myArt.ID_Art
        End If
      End If

      mySQL.Clear()
      ' The match uses the survey as group, the site, the add-in type and the catch ID stored as
      ' text in ReferenzNr, so importing the same catch again updates it instead of adding a
      ' duplicate.
      mySQL.Append("GUID_Group = " & FormatGUID(GUID_Aufnahme, _App.Database.OLEDBConnection, ",", True) & " AND ")
      mySQL.Append("GUID_Ort = " & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      mySQL.Append("ID_AddIn = " & BaseClasses.clsEnums.eAddInType.MOF_Fischkataster & " AND ")
      mySQL.Append("ReferenzNr = '" & ID_Fangprot & "'")

      CurGUID_Daten = ""
      CurGUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblDaten", mySQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString

      ' A live record is left untouched when overwrite is off; tblTrash is searched only when
      ' tblDaten has no match.
      If Not GUID_Empty(CurGUID_Daten) And Not _OverwriteData Then Continue For

      If GUID_Empty(CurGUID_Daten) Then CurGUID_Daten = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "GUID_Daten", "tblTrash", mySQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "").ToString
      ' With no earlier record, the catch gets a fresh GUID.
      If GUID_Empty(CurGUID_Daten) Then CurGUID_Daten = System.Guid.NewGuid.ToString

      myBeobachtungData = New clsBeobachtungMappingData
      ' Derives the Nachweistyp from the site's catch method. The result is nullable and is
      ' applied below only when the mapping produced a value.
      Mapping.Add_BeobachtungMappingData(clsEnums.eReferenceType.FK_Nachweis_TYP, NZ(oRow("psFangmethode"), 0), False, myBeobachtungData)

      ' Locked records are skipped. Existing and trash-only records are loaded for a direct update
      ' when overwrite is on, and multi-import records go to the batch queue.
      Select Case _App.NetObjects.Functions.GetStatus_Daten(CurGUID_Daten, _App)
        Case BaseClasses.clsEnums.eDataStatus.Locked
          Continue For

        Case BaseClasses.clsEnums.eDataStatus.Exist, BaseClasses.clsEnums.eDataStatus.TrashOnly
          If Not _OverwriteData Then Continue For
          myBeo = New clsBeobachtung(_App, CurGUID_Daten)

        Case BaseClasses.clsEnums.eDataStatus.MultiImport
          myIBeo = New clsMultiImport_Beobachtung(_App, CurGUID_Daten)

      End Select


      ' myIBeo and myBeo live outside the loop and are reset to Nothing after use, so a later row
      ' whose status picks neither branch cannot reuse the previous row's object.
      If Not myIBeo Is Nothing Then
        With myIBeo
          .Flag_LastImport = True
          .GUID_Group = GUID_Aufnahme
          .GUID_User = _GUID_User
          .GUID_Import = _GUID_Import
          .GUID_Datenbankherkunft = "{A3113500-6E08-460C-942C-3B3C72AFFE4A}"
          .GUID_Beobachter = GUID_Beobachter
          .SetGUID_Ort(GUID_Ort, False)
          If myBeobachtungData.ID_Nachweistyp IsNot Nothing Then .ID_Nachweistyp = myBeobachtungData.ID_Nachweistyp
          If IsDate(NZ(oRow("psDatum"), 0)) Then .Datum = NZ(oRow("psDatum"), 0)
          .ReferenzNr = ID_Fangprot.ToString
          .ID_Kategorie = BaseClasses.clsEnums.eKategorie.Fisch
          .ID_AddIn = BaseClasses.clsEnums.eAddInType.MOF_Fischkataster
          If ID_Art > 0 Then
            .ID_Art = ID_Art
          Else
            .SetDummyArt(BaseClasses.clsEnums.eKategorie.Fisch, CurBemerkung)
          End If

          ' Anzahlen / Maße
          If IsNumber(NZ(Row("fpAnz_ges"), "")) Then .SetNewAnzahl(CStr(Row("fpAnz_ges")))
          ' The twelve class columns map in their column order to Anzahl_1 through Anzahl_12. A
          ' null or non-numeric column leaves its property unchanged.
          If IsNumber(NZ(Row("fpAnz_0_2"), "")) Then .Anzahl_1 = Row("fpAnz_0_2")
          If IsNumber(NZ(Row("fpAnz_1_4"), "")) Then .Anzahl_2 = Row("fpAnz_1_4")
          If IsNumber(NZ(Row("fpAnz_5_9"), "")) Then .Anzahl_3 = Row("fpAnz_5_9")
          If IsNumber(NZ(Row("fpAnz_10_14"), "")) Then .Anzahl_4 = Row("fpAnz_10_14")
          If IsNumber(NZ(Row("fpAnz_15_19"), "")) Then .Anzahl_5 = Row("fpAnz_15_19")
          If IsNumber(NZ(Row("fpAnz_20_24"), "")) Then .Anzahl_6 = Row("fpAnz_20_24")
          If IsNumber(NZ(Row("fpAnz_25_29"), "")) Then .Anzahl_7 = Row("fpAnz_25_29")
          If IsNumber(NZ(Row("fpAnz_30_39"), "")) Then .Anzahl_8 = Row("fpAnz_30_39")
          If IsNumber(NZ(Row("fpAnz_40_49"), "")) Then .Anzahl_9 = Row("fpAnz_40_49")
          If IsNumber(NZ(Row("fpAnz_50_59"), "")) Then .Anzahl_10 = Row("fpAnz_50_59")
          If IsNumber(NZ(Row("fpAnz_60_69"), "")) Then .Anzahl_11 = Row("fpAnz_60_69")
          If IsNumber(NZ(Row("fpAnz_70_n"), "")) Then .Anzahl_12 = Row("fpAnz_70_n")

          ' Dots become commas before CDbl, so under a culture with a comma decimal separator
          ' "12.5" is read as 12.5.
          If IsNumber(NZ(Row("fpGewicht_ges"), "")) Then .Masse_kg_gesamt = CDbl(Row("fpGewicht_ges").ToString.Replace(".", ","))

          ' Queued only; the record is written when the queue reaches its flush interval or at the
          ' Flush below.
          MultiImport.Add_Beobachtung(myIBeo)
        End With
        myIBeo = Nothing
      End If

      ' Same field mapping as the queued branch, but on an existing record, which is written at
      ' once with Store(True).
      If Not myBeo Is Nothing Then
        With myBeo
          .Flag_LastImport = True
          .GUID_Group = GUID_Aufnahme
          .GUID_User = _GUID_User
          .GUID_Import = _GUID_Import
          .GUID_Datenbankherkunft = "{A3113500-6E08-460C-942C-3B3C72AFFE4A}"
          .GUID_Beobachter = GUID_Beobachter
          .Set_GUID_Ort(GUID_Ort, False)
          If myBeobachtungData.ID_Nachweistyp IsNot Nothing Then .ID_Nachweistyp = myBeobachtungData.ID_Nachweistyp
          If IsDate(NZ(oRow("psDatum"), 0)) Then .Datum = NZ(oRow("psDatum"), 0)
          .ReferenzNr = ID_Fangprot.ToString
          .ID_Kategorie = BaseClasses.clsEnums.eKategorie.Fisch
          .ID_AddIn = BaseClasses.clsEnums.eAddInType.MOF_Fischkataster
          If ID_Art > 0 Then
            .ID_Art = ID_Art
          Else
            .Add_DummyArt(BaseClasses.clsEnums.eKategorie.Fisch, CurBemerkung)
          End If

          ' Anzahlen / Maße
          If IsNumber(NZ(Row("fpAnz_ges"), "")) Then .SetNewAnzahl(CStr(Row("fpAnz_ges")))
          If IsNumber(NZ(Row("fpAnz_0_2"), "")) Then .Anzahl_1 = Row("fpAnz_0_2")
          If IsNumber(NZ(Row("fpAnz_1_4"), "")) Then .Anzahl_2 = Row("fpAnz_1_4")
          If IsNumber(NZ(Row("fpAnz_5_9"), "")) Then .Anzahl_3 = Row("fpAnz_5_9")
          If IsNumber(NZ(Row("fpAnz_10_14"), "")) Then .Anzahl_4 = Row("fpAnz_10_14")
          If IsNumber(NZ(Row("fpAnz_15_19"), "")) Then .Anzahl_5 = Row("fpAnz_15_19")
          If IsNumber(NZ(Row("fpAnz_20_24"), "")) Then .Anzahl_6 = Row("fpAnz_20_24")
          If IsNumber(NZ(Row("fpAnz_25_29"), "")) Then .Anzahl_7 = Row("fpAnz_25_29")
          If IsNumber(NZ(Row("fpAnz_30_39"), "")) Then .Anzahl_8 = Row("fpAnz_30_39")
          If IsNumber(NZ(Row("fpAnz_40_49"), "")) Then .Anzahl_9 = Row("fpAnz_40_49")
          If IsNumber(NZ(Row("fpAnz_50_59"), "")) Then .Anzahl_10 = Row("fpAnz_50_59")
          If IsNumber(NZ(Row("fpAnz_60_69"), "")) Then .Anzahl_11 = Row("fpAnz_60_69")
          If IsNumber(NZ(Row("fpAnz_70_n"), "")) Then .Anzahl_12 = Row("fpAnz_70_n")

          If IsNumber(NZ(Row("fpGewicht_ges"), "")) Then .Masse_kg_gesamt = CDbl(Row("fpGewicht_ges").ToString.Replace(".", ","))

          myBeo.Store(True)
        End With
        myBeo = Nothing
      End If
    Next

    ' Writes whatever is still queued, so all of this site's queued catches are written before the
    ' next site starts.
    MultiImport.Flush()
    Return True
  End Function
#End Region

#Region "Events"

  ''' <summary>
  ''' Only asks for confirmation and sets the state; Import_Probestellen stops at its next row
  ''' check, closes the form and raises WorkCanceled.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
    If MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then _WorkState = clsEnums.eImportState.CancelQuestioned
  End Sub

  ''' <summary>
  ''' Raised by ImportData when all sites were processed without a cancel or an exception.
  ''' </summary>
  Public Event WorkDone()
  ''' <summary>
  ''' Raised from the site loop once a confirmed cancel is detected; WorkDone is not raised in that
  ''' case.
  ''' </summary>
  Public Event WorkCanceled()

#End Region

End Class
