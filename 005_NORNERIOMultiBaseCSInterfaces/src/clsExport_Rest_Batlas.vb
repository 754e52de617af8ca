' Exports bat observations from the local database to a REST service in a fixed call order.
' StartExport checks state, data and credentials and opens an optional progress window. DoExport
' then reads the selected observations chunk by chunk, turns each valid row into a
' clsREST_Batlas_Beobachtung through GetBeobachtungFromRow, and uploads each chunk through a
' lazily created clsREST_Batlas client. Rows that fail validation are logged into ExportErrors and
' skipped rather than stopping the run. After the chunks, DoExport records the accepted GUIDs
' under GUID_Export, sends deletions gathered from two tables, and closes the window. Cancellation
' is shared state: the window's cancel handler sets WorkState, and each loop reads it between
' rows.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.Extensions
Imports NORNERIO.MultiBaseCS.UserControls.Extensions
Imports NORNERIO.Standard.BaseClasses.Extensions
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NetTopologySuite.Geometries
Imports System.Runtime.CompilerServices
Imports System.Text

''' <summary>
''' Holds one export's settings, counters, error list and progress window as instance state, so an
''' instance runs one export at a time; StartExport refuses to start unless WorkState is NoWork.
''' </summary>
Public Class clsExport_REST_Batlas

#Region "Constants and Structures"

  Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

  Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

#End Region

#Region "Member-Variablen"

  Private _App As clsApplication = Nothing

  ''' <summary>
  ''' Source of the chunked SQL fragments read in DoExport; its Count becomes NumToWork in
  ''' StartExport.
  ''' </summary>
  Private _Observations As clsGUIDCollection = Nothing
  Private _Properties As clsExport_REST_Batlas_Properties = Nothing
  Private _REST As clsREST_Batlas = Nothing

  Private _GUID_Export As String = ""
  ''' <summary>
  ''' Filled once in the constructor. For location types an empty list means no type is ever sent;
  ''' for shelter and habitat types an empty list means any ID is accepted.
  ''' </summary>
  Private _IDs_Ortstyp_Valid As New List(Of Integer)
  Private _IDs_Quartiertyp_Valid As New List(Of Integer)
  Private _IDs_Habitat_Valid As New List(Of Integer)
  ''' <summary>
  ''' Gets one item per failed check per row, plus the errors returned per chunk by the REST client;
  ''' cleared by each StartExport.
  ''' </summary>
  Private _ExportErrors As New List(Of clsLogItem)

  Private _ShowProgress As Boolean = True
  Private _ShowMessages As Boolean = True
  ''' <summary>
  ''' Declared WithEvents so the cancel button reaches _Progress_CancelClicked; stays Nothing when
  ''' ShowProgress is off, which is why later calls go through ?.
  ''' </summary>
  Private WithEvents _Progress As frmProgress

  ''' <summary>
  ''' Shared by the export loops and the cancel handler: CancelQuestioned makes each loop stop at
  ''' its next check, and DoExport sets it back to NoWork at the end.
  ''' </summary>
  Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork
  ''' <summary>
  ''' Both counters are reset by StartExport: the first to the number of selected observations, the
  ''' second to 0 before DoExport adds up the per-chunk counts.
  ''' </summary>
  Private _NumToWork As Integer = 0
  Private _NumWorkDone As Integer = 0

#End Region

#Region "Events"

  Public Event LogAction(ByVal Action As String)
  Public Event LogError(ByVal ErrMsg As String)
  ''' <summary>
  ''' Raised at the end of DoExport whether it ran through or stopped after a cancel.
  ''' </summary>
  Public Event WorkDone()
  Public Event WorkCanceled()

#End Region

#Region "Properties"

  Public Property ShowMessages As Boolean
    Get
      Return _ShowMessages
    End Get
    Set(value As Boolean)
      _ShowMessages = value
    End Set
  End Property

  Public ReadOnly Property ExportErrors As List(Of clsLogItem)
    Get
      Return _ExportErrors
    End Get
  End Property

  ''' <summary>
  ''' Created on first use and then reused, so the login check in StartExport and the later uploads
  ''' and deletes share one client instance.
  ''' </summary>
  Private ReadOnly Property REST As clsREST_Batlas
    Get
      If _REST Is Nothing Then
        _REST = New clsREST_Batlas(_App)
      End If
      Return _REST
    End Get
  End Property

  ''' <summary>
  ''' Stored trimmed, e.g. " abc " becomes "abc"; DoExport passes it along with the accepted
  ''' observation GUIDs.
  ''' </summary>
  Public Property GUID_Export As String
    Get
      Return _GUID_Export
    End Get
    Set(value As String)
      _GUID_Export = value.Trim
    End Set
  End Property

  ''' <summary>
  ''' A default settings object is created on first read if none was assigned, so Username,
  ''' Password, NoRingingData and IsDry can be read without a prior set.
  ''' </summary>
  Public Property Properties As clsExport_REST_Batlas_Properties
    Get
      If _Properties Is Nothing Then
        _Properties = New clsExport_REST_Batlas_Properties
      End If
      Return _Properties
    End Get
    Set(value As clsExport_REST_Batlas_Properties)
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

  Public ReadOnly Property Application As clsApplication
    Get
      Return _App
    End Get
  End Property

  Public Property Observations As clsGUIDCollection
    Get
      Return _Observations
    End Get
    Set(value As clsGUIDCollection)
      _Observations = value
    End Set
  End Property

  ''' <summary>
  ''' Writable from outside as well as by the cancel handler; any value other than NoWork blocks
  ''' StartExport.
  ''' </summary>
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

  ''' <summary>
  ''' Sums what SetBeobachtungen reports per chunk, not rows read, so it can stay below NumToWork
  ''' when rows are skipped or rejected.
  ''' </summary>
  Public ReadOnly Property NumWorkDone As Integer
    Get
      Return _NumWorkDone
    End Get
  End Property

#End Region

#Region "Konstruktor"

  ''' <summary>
  ''' Keeps the application object that every database, REST and UI call reads, starts with an empty
  ''' observation collection, and fills the three ID filter lists.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)

    Dim Txt As String = ""
    Dim Texts() As String = Nothing

    _App = Application
    _Observations = New clsGUIDCollection(_App)

    ' Each setting is a comma-separated ID list. Non-numeric entries and duplicates are dropped,
    ' e.g. "3,x,3,7" gives {3,7}. An empty setting leaves the list empty.
    ' set aside: eMemoryDataType declares no Setting (another version), so the list stays empty: Txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Setting,
                                              ' 1665,
                                              ' BaseClasses.clsEnums.eSprache.DE_Deutsch)

    If Not Txt.Trim = "" Then
      Texts = Txt.Split(",")
      For Each Text As String In Texts
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Text) Then Continue For
        If Not _IDs_Habitat_Valid.Contains(Text) Then
          _IDs_Habitat_Valid.Add(Text)
        End If
      Next
    End If

    ' set aside: eMemoryDataType declares no Setting (another version), so the list stays empty: Txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Setting,
                                              ' 1667,
                                              ' BaseClasses.clsEnums.eSprache.DE_Deutsch)

    If Not Txt.Trim = "" Then
      Texts = Txt.Split(",")
      For Each Text As String In Texts
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Text) Then Continue For
        If Not _IDs_Quartiertyp_Valid.Contains(Text) Then
          _IDs_Quartiertyp_Valid.Add(Text)
        End If
      Next
    End If

    ' set aside: eMemoryDataType declares no Setting (another version), so the list stays empty: Txt = _App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Setting,
                                              ' 1666,
                                              ' BaseClasses.clsEnums.eSprache.DE_Deutsch)

    If Not Txt.Trim = "" Then
      Texts = Txt.Split(",")
      For Each Text As String In Texts
        If Not Standard.BaseClasses.clsGlobalFunctions.IsNumber(Text) Then Continue For
        If Not _IDs_Ortstyp_Valid.Contains(Text) Then
          _IDs_Ortstyp_Valid.Add(Text)
        End If
      Next
    End If

  End Sub

#End Region

#Region "Export REST"

  ''' <summary>
  ''' Checks preconditions in order (idle state, at least one observation, user name, password,
  ''' accepted login) and returns False at the first that fails, raising LogAction and LogError with
  ''' the same text. DoExport relies on the counters reset here and on the progress window opened
  ''' here.
  ''' </summary>
  Public Function StartExport() As Boolean

    Dim ObsDuplicates As New SortedList(Of String, clsREST_Werbeo_Survey)
    Dim Result As Boolean = False

    ' Exit Function returns the default False, so a start while busy is refused without any
    ' message.
    If _WorkState <> clsEnums.eExportState.NoWork Then Exit Function

    ' Counters and errors are reset before the empty check, so even a failed start clears the
    ' previous run's error list.
    _NumToWork = _Observations.Count
    _NumWorkDone = 0
    _ExportErrors.Clear()

    If _NumToWork = 0 Then

      RaiseEvent LogAction(cMsgNoDataForExport)
      RaiseEvent LogError(cMsgNoDataForExport)
      ' Only this message also depends on TestLauf; the credential messages below depend on
      ' ShowMessages alone.
      If Not _App.TestLauf Then
        If ShowMessages Then MessageBox.Show(cMsgNoDataForExport, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If

      Return False

    End If

    If Properties.Username.Trim = "" Then
      RaiseEvent LogAction("Es ist kein Benutzername festgelegt.")
      RaiseEvent LogError("Es ist kein Benutzername festgelegt.")
      If ShowMessages Then MessageBox.Show("Es ist kein Benutzername festgelegt.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation)

      Return False

    End If

    If Properties.Password.Trim = "" Then
      RaiseEvent LogAction("Es ist kein Kennwort festgelegt.")
      RaiseEvent LogError("Es ist kein Kennwort festgelegt.")
      If ShowMessages Then MessageBox.Show("Es ist kein Kennwort festgelegt.",
                                           _App.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation)

      Return False

    End If

    ' The trimmed credentials are checked against the service before any data is read, so a
    ' rejected login stops the export before the window opens or queries run.
    If Not REST.CheckLoginData(Properties.Username.Trim,
                               Properties.Password.Trim) Then
      RaiseEvent LogAction("Die angegebenen Login-Daten sind nicht korrekt.")
      RaiseEvent LogError("Die angegebenen Login-Daten sind nicht korrekt.")
      If ShowMessages Then MessageBox.Show("Die angegebenen Login-Daten sind nicht korrekt.",
                                           Application.Version.AppTitle,
                                           MessageBoxButtons.OK,
                                           MessageBoxIcon.Exclamation)

      Return False

    End If

    If ShowProgress Then

      _Progress = New frmProgress(False)
      With _Progress
        .AllowCancel = True
        .Title = _App.Version.AppTitle
        .MinValue = 0
        ' One step per selected observation; DoExport steps once for each row it skips or rejects,
        ' and the window is also handed to SetBeobachtungen for the rows it sends.
        .MaxValue = NumToWork
        .Value = 0
        .Increment = 1
        .InfoText = "Daten werden exportiert... Bitte warten..."

        .Show(_App.System.MainWindow)
        .Refresh()
      End With
      ' DoEvents lets the window paint before the export work starts on the same thread.
      System.Windows.Forms.Application.DoEvents()

    End If

    Return True

  End Function

  ''' <summary>
  ''' The null-conditional calls let this run when no window was opened; clearing the field keeps
  ''' later ?. calls away from the disposed form.
  ''' </summary>
  Private Sub StopExport()

    _Progress?.CloseProgress()
    _Progress?.Dispose()
    _Progress = Nothing
    System.Windows.Forms.Application.DoEvents()

  End Sub

  ''' <summary>
  ''' Works through _Observations.Querys, each an ID list placed inside IN (...), so each chunk
  ''' costs two queries and one upload. Within a chunk each row is skipped, rejected by
  ''' GetBeobachtungFromRow, or collected for upload. Result is never set to False, so the function
  ''' returns True even after errors or a cancel; ExportErrors holds the outcome.
  ''' </summary>
  Public Function DoExport() As Boolean

    Dim DS_Data As DataSet = Nothing
    Dim DS_Ortstypen As DataSet = Nothing
    Dim Obs As clsREST_Batlas_Beobachtung = Nothing
    Dim REST_Arr As New List(Of clsREST_Batlas_Beobachtung)
    Dim GUIDs As New List(Of String)
    Dim Errors As List(Of clsLogItem) = Nothing

    Dim SQL As New StringBuilder
    Dim Querys As List(Of String)
    Dim Result As Boolean = True
    Dim ChunkCount As Integer = 0
    Dim ExportCount As Integer = 0
    Dim WriteChunk As Boolean = False

    Querys = _Observations.Querys

    For Each sQUery In Querys

      SQL.Clear()
      SQL.Append("SELECT tblDaten.GUID_Daten AS GUID_Daten, tblDaten.GUID_Ort AS GUID_Ort, tblDaten.Datum AS Datum, tblDaten.ID_Art AS ID_Art, ")
      SQL.Append("tblDaten.Anzahl_Min AS Anzahl_Min, tblDaten.ID_Habitat AS ID_Habitat, tblDaten.ID_Quartiertyp AS ID_Quartiertyp, tblDaten.Ringnummer AS Ringnummer, ")
      SQL.Append("tblDaten.LenUnterarm AS LenUnterarm, tblDaten.Len5Finger AS Len5Finger, tblDaten.LenDaumen AS LenDaumen, tblDaten.Masse AS Masse, ")
      SQL.Append("tblDatenZusatz.ID_Geschlecht AS ID_Geschlecht, tblDaten.ID_AddIn AS ID_AddIn, ")
      SQL.Append("tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tblArten.ID_Gruppe AS ID_Gruppe, ")
      SQL.Append("tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84, tblGeometrie.MTB AS MTB, tblGeometrie.Ortsbezeichnung AS Ortsbezeichnung ")
      SQL.Append("FROM tblDaten ")
      ' An observation whose ID_Art has no species row is dropped by this inner join, so it gets
      ' neither an error entry nor a progress step.
      SQL.Append("INNER JOIN tblArten ON tblDaten.ID_Art = tblArten.ID_Art ")
      ' The left joins keep observations without extra data or geometry; those columns come back
      ' as DBNull and are caught by the checks in GetBeobachtungFromRow.
      SQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten = tblDatenZusatz.GUID_Daten ")
      SQL.Append("LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort = tblGeometrie.GUID_Ort ")
      SQL.Append($"WHERE tblDaten.GUID_Daten IN ({sQUery})")

      DS_Data = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                  SQL.ToString,
                                                  _App.Database.CommandTimeOut,
                                                  False,
                                                  _App.Database.OLEDBTransaction,
                                                  False,
                                                  0)

      ' A failed or empty query skips the chunk without stepping the progress bar or sending
      ' anything.
      If DS_Data Is Nothing Then Continue For
      If DS_Data.Tables(0).Rows.Count = 0 Then Continue For

      ' Loads the location-type rows for every site of this chunk at once, so
      ' GetBeobachtungFromRow can filter them in memory instead of querying per row.
      SQL.Clear()
      SQL.Append("SELECT * FROM tblGeometrieOrtstypen WHERE tblGeometrieOrtstypen.GUID_Ort IN (")
      SQL.Append("SELECT tblDaten.GUID_Ort FROM tblDaten ")
      SQL.Append($"WHERE tblDaten.GUID_Daten IN ({sQUery})")
      SQL.Append(")")

      DS_Ortstypen = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                       SQL.ToString,
                                                       _App.Database.CommandTimeOut,
                                                       False,
                                                       _App.Database.OLEDBTransaction,
                                                       False,
                                                       0)

      For Each Row As DataRow In DS_Data.Tables(0).Rows

        ' Checked before and after the conversion, so a cancel confirmed while a row is being
        ' checked keeps that row out of the upload.
        If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For

        WriteChunk = False
        ' With NoRingingData set, a row with a non-blank ring number is left out without an error
        ' entry, e.g. "  " counts as blank but "X12" excludes the row.
        If Properties.NoRingingData Then
          If Not NZ(Row("Ringnummer"), "").ToString.Trim = "" Then WriteChunk = True
        End If

        If WriteChunk Then
          _Progress?.PerformStep()
          Continue For
        End If

        Obs = GetBeobachtungFromRow(Row,
                                    DS_Ortstypen)

        If Obs Is Nothing Then
          _Progress?.PerformStep()
          Continue For
        End If

        If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For

        ' GUIDs gathers every accepted row across all chunks for the export record written after
        ' the loop.
        GUIDs.Add(NZ(Row("GUID_Daten"), "").ToString)
        REST_Arr.Add(Obs)

      Next

      clsGlobalFunctions.DisposeDataset(DS_Data)
      clsGlobalFunctions.DisposeDataset(DS_Ortstypen)

      ' Sends this chunk's accepted rows, including a partial list left by a cancel, passes IsDry
      ' through, and adds the reported count to NumWorkDone; Errors is iterated right after the
      ' call.
      ChunkCount = REST.SetBeobachtungen(REST_Arr,
                                         Properties.IsDry,
                                         Errors,
                                         _Progress)
      _NumWorkDone += ChunkCount

      ' Cleared so the next chunk uploads only its own rows.
      REST_Arr.Clear()

      For Each Err As clsLogItem In Errors
        _ExportErrors.Add(Err)
      Next

      If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For

    Next

    ' Also runs after a cancel, recording the GUIDs accepted up to that point under GUID_Export.
    _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, GUIDs, _GUID_Export)

    ' Deletions go out after the uploads and before the window closes, because SendDeletedItems
    ' reuses the same progress window.
    SendDeletedItems()

    StopExport()

    ' Reset here rather than in StartExport, so the object becomes startable again only once the
    ' whole run, deletions included, is done.
    _WorkState = clsEnums.eExportState.NoWork
    RaiseEvent WorkDone()

    Return Result

  End Function

  ''' <summary>
  ''' Sends deletions from two sources: GUIDs in tblTrash changed on or after a fixed cutoff date
  ''' and GUIDs in tblDeletedRecords deleted on or after the same date. Both are formatted with
  ''' FormatGUID_Std and passed to DeleteBeobachtungen in batches through one shared list.
  ''' </summary>
  Private Sub SendDeletedItems()

    Dim GUIDs As New List(Of String)
    Dim DS_Data As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                               "SELECT GUID_Daten FROM tblTrash WHERE Date_Changed >= " & clsGlobalFunctions.FormatDate(New Date(2024, 6, 1),
                                                                                                                                                        Application.Database.DBMS,
                                                                                                                                                        False),
                                                               _App.Database.CommandTimeOut,
                                                               False,
                                                               _App.Database.OLEDBTransaction,
                                                               False,
                                                               0)
    Dim DS_DeletedRecords As DataSet = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection,
                                                                         "SELECT GUID_DR FROM tblDeletedRecords WHERE Delete_Date >= " & clsGlobalFunctions.FormatDate(New Date(2024, 6, 1),
                                                                                                                                                                       Application.Database.DBMS,
                                                                                                                                                                       False),
                                                                         _App.Database.CommandTimeOut,
                                                                         False,
                                                                         _App.Database.OLEDBTransaction,
                                                                         False,
                                                                         0)

    ' If either query fails nothing is deleted, not even the rows the other query returned.
    If DS_Data Is Nothing OrElse DS_DeletedRecords Is Nothing Then Exit Sub

    ' The window is reused with a new maximum equal to both row counts, e.g. 30 trash rows and 12
    ' deleted records give 42 steps.
    If ShowProgress Then

      With _Progress
        .Value = 0
        .MaxValue = DS_Data.Tables(0).Rows.Count + DS_DeletedRecords.Tables(0).Rows.Count
        .InfoText = "Gelöschte Beobachtungen werden übertragen... Bitte warten..."
        .Refresh()
      End With

    End If

    For Each Row As DataRow In DS_Data.Tables(0).Rows

      GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(NZ(Row(0), "").ToString))

      ' A batch is sent once the list passes 25000, i.e. at 25001 GUIDs. The list is not flushed
      ' between the two loops, so 100 leftover trash GUIDs make the first deleted-record batch go
      ' out at its 24901st row.
      If GUIDs.Count > 25000 Then
        REST.DeleteBeobachtungen(GUIDs,
                                 Properties.IsDry)
        GUIDs.Clear()
      End If

      ' The cancel check comes after the GUID is added and after any full batch is sent, so the
      ' current row is still included.
      If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For

      _Progress?.PerformStep()

    Next

    ' This loop still runs after a cancel in the first loop; it stops after adding its own first
    ' row, when it reads CancelQuestioned.
    For Each Row As DataRow In DS_DeletedRecords.Tables(0).Rows

      GUIDs.Add(clsGlobalFunctions.FormatGUID_Std(NZ(Row(0), "").ToString))

      If GUIDs.Count > 25000 Then
        REST.DeleteBeobachtungen(GUIDs,
                                 Properties.IsDry)
        GUIDs.Clear()
      End If

      If WorkState = clsEnums.eExportState.CancelQuestioned Then Exit For

      _Progress?.PerformStep()

    Next

    ' Sends the remainder of at most 25000 GUIDs; the call happens even when the list is empty.
    REST.DeleteBeobachtungen(GUIDs,
                             Properties.IsDry)

  End Sub

  ''' <summary>
  ''' Validates one joined data row and builds the REST object from it, or returns Nothing. Every
  ''' check runs regardless of earlier failures, so one row can add several entries to ExportErrors,
  ''' each keyed by the formatted GUID_Daten; HasError decides only after all checks.
  ''' oDataset_Ortstypen supplies the location types for the row's site.
  ''' </summary>
  Private Function GetBeobachtungFromRow(ByVal oRow As DataRow,
                                         ByVal oDataset_Ortstypen As DataSet) As clsREST_Batlas_Beobachtung

    Dim Beobachtung As clsREST_Batlas_Beobachtung
    Dim oRows() As DataRow = Nothing
    Dim ID_Art As Integer = 0
    Dim ID_Gruppe As Integer = 0
    Dim ID_Ortstyp As Integer = 0
    Dim ID_Ortstypen As New List(Of Integer)
    Dim MTB As Integer = 0
    Dim GUID_Ort As String = ""
    Dim UL_Art As String = ""
    Dim Date_Obs As Nullable(Of Date)
    Dim Ortsbezeichnung As String = ""
    Dim xWGS84_Ort As Nullable(Of Double)
    Dim yWGS84_Ort As Nullable(Of Double)
    Dim HasError As Boolean = False

    ' Missing values are read with defaults, so a missing species, group or grid number becomes 0
    ' and a missing site an empty string, which the checks below treat as invalid.
    ID_Art = NZ(oRow("ID_Art"), 0)
    ID_Gruppe = NZ(oRow("ID_Gruppe"), 0)
    MTB = NZ(oRow("MTB"), 0)
    GUID_Ort = NZ(oRow("GUID_Ort"), "").ToString
    UL_Art = NZ(oRow("Art_Wissenschaftlich"), "").ToString.Trim
    Date_Obs = DBValueToNullableDate(oRow("Datum"), False)
    Ortsbezeichnung = NZ(oRow("Ortsbezeichnung"), "").ToString.Trim
    xWGS84_Ort = DBValueToNullableDouble(oRow("xWGS84"))
    yWGS84_Ort = DBValueToNullableDouble(oRow("yWGS84"))

    If ID_Art = 0 Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung besitzt keine gültige ID_Art.",
                                       0,
                                       False))

      HasError = True

    End If

    ' The species classifications below are queried even when ID_Art is 0.
    If _App.NetObjects.Functions.IsDummyArt(ID_Art) Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung ist eine nicht eingepflegte Art.",
                                       0,
                                       False))

      HasError = True

    End If

    If _App.NetObjects.Functions.IsNegativNachweis(ID_Art) Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung ist ein Negativnachweis.",
                                       0,
                                       False))

      HasError = True

    End If

    If _App.NetObjects.Functions.IsNichtKartiert(ID_Art) Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung ist eine nicht kartierte Art.",
                                       0,
                                       False))

      HasError = True

    End If

    ' Only group 69 is accepted; any other value, including a missing group read as 0, is logged
    ' and rejected.
    If Not ID_Gruppe = 69 Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung ist keine Fledermaus.",
                                       0,
                                       False))

      HasError = True

    End If

    ' Coordinate, name, grid and country checks run only when the row has a site; a row without
    ' one gets the single site error instead.
    If clsGlobalFunctions.GUID_Empty(GUID_Ort) Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung besitzt keine Ortszuordnung.",
                                       0,
                                       False))

      HasError = True

    Else

      If (Not xWGS84_Ort.HasValue) OrElse (Not yWGS84_Ort.HasValue) Then

        _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                         "",
                                         "",
                                         "Beobachtung besitzt keine gültige Koordinate.",
                                         0,
                                         False))

        HasError = True

      End If

      If Ortsbezeichnung.Trim = "" Then

        _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                         "",
                                         "",
                                         "Beobachtung besitzt keine Ortsbezeichnung.",
                                         0,
                                         False))

        HasError = True

      End If

      If MTB = 0 Then

        _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                         "",
                                         "",
                                         "Beobachtung besitzt keine gültige MTB Angabe.",
                                         0,
                                         False))

        HasError = True

      End If

      ' The country lookup runs only when both coordinates exist, with x as longitude and y as
      ' latitude in WGS84; a result below 20001 is logged as outside Germany.
      If xWGS84_Ort.HasValue AndAlso yWGS84_Ort.HasValue AndAlso
         _App.NetObjects.Bundesland.BundeslandFromPoint(New Coordinate(xWGS84_Ort.Value, yWGS84_Ort.Value), "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs ") < 20001 Then

        _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                         "",
                                         "",
                                         "Beobachtung liegt nicht in Deutschland.",
                                         0,
                                         False))

        HasError = True

      End If

    End If

    If Not Date_Obs.HasValue Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung besitzt keine Datumsangabe.",
                                       0,
                                       False))

      HasError = True

    End If

    ' A missing or zero minimum count rejects the row.
    If NZ(oRow("Anzahl_Min"), 0) = 0 Then

      _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                       "",
                                       "",
                                       "Beobachtung besitzt keine Angabe zur Anzahl.",
                                       0,
                                       False))

      HasError = True

    End If

    ' Shelter type is checked only when a filter list exists; a missing value reads as 0 and fails
    ' unless 0 is listed.
    If _IDs_Quartiertyp_Valid.Count > 0 Then
      If Not _IDs_Quartiertyp_Valid.Contains(NZ(oRow("ID_Quartiertyp"), 0)) Then
        _ExportErrors.Add(New clsLogItem(clsGlobalFunctions.FormatGUID_Std(NZ(oRow("GUID_Daten"), "").ToString),
                                         "",
                                         "",
                                         "Beobachtung besitzt keinen gültigen Quartiertyp.",
                                         0,
                                         False))
        HasError = True
      End If
    End If

    ' Any failed check returns Nothing; DoExport steps the progress bar for it and moves on.
    If HasError Then Return Nothing

    ' Braces are removed so the filter compares the bare GUID text. With an empty location-type
    ' filter nothing is collected and site_mb_location_type stays unset; otherwise only the first
    ' allowed match, in the order Select returns, is sent.
    oRows = oDataset_Ortstypen.Tables(0).Select("GUID_Ort='" & GUID_Ort.Replace("{", "").Replace("}", "").Trim & "'")
    If oRows.Count > 0 Then
      For Each Row As DataRow In oRows
        ID_Ortstyp = NZ(Row("ID_Ortstyp"), 0)
        If _IDs_Ortstyp_Valid.Count > 0 Then
          If _IDs_Ortstyp_Valid.Contains(ID_Ortstyp) Then
            ID_Ortstypen.Add(ID_Ortstyp)
          End If
        End If
      Next
    End If

    Beobachtung = New clsREST_Batlas_Beobachtung
    With Beobachtung
      ' uid and individual_uid both take the observation GUID, so each observation goes out as its
      ' own individual.
      .uid = NZ(oRow("GUID_Daten"), "").ToString
      .site_uid = NZ(oRow("GUID_Ort"), "").ToString
      .individual_uid = NZ(oRow("GUID_Daten"), "").ToString
      .species = UL_Art
      .count = NZ(oRow("Anzahl_Min"), 0)
      .datum = Date_Obs
      ' set aside: eBatlas_ObsType declares no field (another version); obs_type stays unset and is left out: .obs_type = clsREST_Batlas_Beobachtung.eBatlas_ObsType.field
      ' Value cannot throw here: a missing coordinate either sets HasError directly or sits behind
      ' an empty GUID_Ort that already set it, and any error returns Nothing above.
      .site_coordx = xWGS84_Ort.Value
      .site_coordy = yWGS84_Ort.Value
      ' 4326 is the EPSG code for WGS84 longitude/latitude, matching the xWGS84/yWGS84 columns.
      .site_epsg = 4326
      ' With a filter the row already passed the shelter check above, so the inner test holds;
      ' without one any ID is sent, 0 when missing.
      If _IDs_Quartiertyp_Valid.Count > 0 Then
        If _IDs_Quartiertyp_Valid.Contains(NZ(oRow("ID_Quartiertyp"), 0)) Then
          .mb_site_type = NZ(oRow("ID_Quartiertyp"), 0)
        End If
      Else
        .mb_site_type = NZ(oRow("ID_Quartiertyp"), 0)
      End If
      ' Habitat is filtered here but never rejected: an unlisted habitat is left unset, and
      ' without a filter any ID, 0 when missing, is sent.
      If _IDs_Habitat_Valid.Count > 0 Then
        If _IDs_Habitat_Valid.Contains(NZ(oRow("ID_Habitat"), 0)) Then
          .site_mb_habitat = NZ(oRow("ID_Habitat"), 0)
        End If
      Else
        .site_mb_habitat = NZ(oRow("ID_Habitat"), 0)
      End If
      If ID_Ortstypen.Count > 0 Then
        .site_mb_location_type = ID_Ortstypen(0)
      End If
      .site_tk25 = MTB
      .site_name = Ortsbezeichnung
      .site_type = clsREST_Batlas_Beobachtung.eBatlas_SiteType.unknown
      .individual_ring = NZ(oRow("Ringnummer"), "").ToString.Trim
      ' Weight and the three measurements are sent only when greater than 0; the measurements go
      ' as strings with a comma turned into a dot, e.g. 45,3 under a German locale becomes "45.3".
      If NZ(oRow("Masse"), 0) > 0 Then
        .individual_weight = NZ(oRow("Masse"), 0)
      End If
      If NZ(oRow("LenUnterarm"), 0) > 0 Then
        .individual_meta.Add("LenUnterarm", NZ(oRow("LenUnterarm"), 0).ToString.Replace(",", "."))
      End If
      If NZ(oRow("Len5Finger"), 0) > 0 Then
        .individual_meta.Add("Len5Finger", NZ(oRow("Len5Finger"), 0).ToString.Replace(",", "."))
      End If
      If NZ(oRow("LenDaumen"), 0) > 0 Then
        .individual_meta.Add("LenDaumen", NZ(oRow("LenDaumen"), 0).ToString.Replace(",", "."))
      End If
      ' Only male and female are mapped; any other or missing sex leaves individual_sex unset.
      Select Case NZ(oRow("ID_Geschlecht"), 0)
        Case BaseClasses.clsEnums.eGeschlecht.Maennlich
          .individual_sex = clsREST_Batlas_Beobachtung.eBatlas_Sex.Male
        Case BaseClasses.clsEnums.eGeschlecht.Weiblich
          .individual_sex = clsREST_Batlas_Beobachtung.eBatlas_Sex.Female
      End Select
    End With

    Return Beobachtung

  End Function

  ''' <summary>
  ''' On Yes, sets CancelQuestioned, which the loops in DoExport and SendDeletedItems read at their
  ''' next check, and closes the window; on No the export goes on unchanged. _Progress stays
  ''' assigned until StopExport.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

    If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?",
                       _App.Version.AppTitle,
                       MessageBoxButtons.YesNo,
                       MessageBoxIcon.Question) = DialogResult.Yes Then
      _WorkState = clsEnums.eExportState.CancelQuestioned
      _Progress?.CloseProgress()
      System.Windows.Forms.Application.DoEvents()
    End If

  End Sub

#End Region

End Class
