' Exports a selection of observation records from the local database to a cloud service, together
' with every record they reference. StartExport checks the login and upload rights, opens an
' optional progress window and creates the shared GUID collections. DoExport then uploads the
' observation tables first, which fills the place and person collections from the uploaded rows,
' expands those collections through parent links, regions and file mappings, and uploads them in
' turn. ExportTable does the per-table work in chunks of GUIDs and uploads each table's dependent
' tables after every chunk, while a cancel from the progress window sets WorkState, which
' ExportTable polls between steps.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsCloudTables
Imports System.Data
Imports NORNERIO.Standard.Components


''' <summary>
''' Callers must get True from StartExport before calling DoExport, since only StartExport creates
''' the four related GUID collections and the progress window.
''' </summary>
Public Class clsExport_Cloud

  Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

  Private Const cMsgNoDataForExport As String = "Es sind keine Daten für den Export vorhanden."

  Private Const cClassName As String = "clsExport_Cloud"

  ''' <summary>
  ''' Export key passed along when the exported observation GUIDs are recorded after a complete
  ''' tblDaten upload.
  ''' </summary>
  Private _GUID_Export As String = ""

  ''' <summary>
  ''' Set by StartExport to the number of selected observations.
  ''' </summary>
  Private _NumToWork As Integer = 0
  ''' <summary>
  ''' Reset to zero by StartExport and raised by the number of rows the service returns for each
  ''' tblDaten chunk, so it can differ from NumToWork.
  ''' </summary>
  Private _NumWorkDone As Integer = 0
  ''' <summary>
  ''' Person GUIDs collected from the uploaded rows and later extended by InsertParentsBeobachter;
  ''' StartExport replaces it on every run.
  ''' </summary>
  Private _GUID_Beobachter As clsGUIDCollection
  ''' <summary>
  ''' Place GUIDs from tblDaten, tblHerkunft and tblAufnahme rows plus their parent places; they
  ''' drive the region, geometry and file lookups.
  ''' </summary>
  Private _GUID_Orte As clsGUIDCollection
  ''' <summary>
  ''' Region GUIDs found for the collected places, including their parent regions.
  ''' </summary>
  Private _GUID_Regionen As clsGUIDCollection
  ''' <summary>
  ''' File GUIDs rebuilt by InsertFiles right before tblFiles is uploaded.
  ''' </summary>
  Private _GUID_Files As clsGUIDCollection

  ''' <summary>
  ''' StopExport sets this to Nothing, so StartExport recreates it with the same settings as the
  ''' constructor before each later run.
  ''' </summary>
  Private _CloudService As clsCloudService = Nothing


'------------------------------------------------------------------------------
#Region "Events ..."


  ''' <summary>
  ''' Declared WithEvents so the window's CancelClicked reaches _Progress_CancelClicked; it stays
  ''' Nothing when ShowProgress is False, and each use in the export code checks for that.
  ''' </summary>
  Private WithEvents _Progress As Standard.Components.Forms.frmProgress

  ''' <summary>
  ''' Raised at the end of DoExport, also after a cancel, when WorkCanceled has already been raised.
  ''' </summary>
  Public Event WorkDone()

  ''' <summary>
  ''' Raised from ExportTable when it sees WorkState set to CancelQuestioned, after StopExport has
  ''' run.
  ''' </summary>
  Public Event WorkCanceled()

#End Region


'------------------------------------------------------------------------------
#Region "Properties ..."


  Public ReadOnly Property Application As clsApplication = Nothing

  Public ReadOnly Property ExportErrors As New List(Of clsLogItem)

  Public Property Properties As clsExport_Cloud_Properties = Nothing
  Public Property ShowProgress As Boolean = True
  ''' <summary>
  ''' GUIDs of the observations to export; the caller fills it before StartExport, and an empty
  ''' collection makes StartExport return False.
  ''' </summary>
  Public Property Observations As clsGUIDCollection = Nothing
  ''' <summary>
  ''' NoWork lets StartExport proceed, InProgress is set by DoExport, and CancelQuestioned is set by
  ''' the cancel handler and turned back to NoWork by ExportTable.
  ''' </summary>
  Public Property WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

  Public Property GUID_Export As String
    Get
      Return _GUID_Export
    End Get
    Set(value As String)
      ' Trims surrounding spaces; assigning Nothing throws because Trim is called on it.
      _GUID_Export = value.Trim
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


#End Region


'------------------------------------------------------------------------------
#Region "Constructor ..."


  Public Sub New(ByVal Application As clsApplication)
    Me._Application = Application
    ' Starts with an empty selection so callers can add observation GUIDs right after
    ' construction.
    Me.Observations = New clsGUIDCollection(Me.Application)
    _CloudService = New clsCloudService(Me.Application)
    With _CloudService
      .IsForSync = False
      .IsQueryLogin = False
      .IsCheckWebConnection = True
    End With
  End Sub

#End Region


'------------------------------------------------------------------------------
#Region "Export - Functions ..."


  ''' <summary>
  ''' Returns True only when every check passes; each failure shows a message box, except the
  ''' empty-selection one in test runs, and returns False before the collections are created.
  ''' </summary>
  Public Function StartExport() As Boolean

    ' Refuses to start while an export is running or a cancel is pending.
    If WorkState <> clsEnums.eExportState.NoWork Then
      Return False
    End If

    _NumToWork = Observations.Count
    _NumWorkDone = 0


    ExportErrors.Clear()


    If _NumToWork = 0 Then
      If Application.TestLauf = False Then
        MessageBox.Show(cMsgNoDataForExport, Application.Version.AppTitle,
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      End If
      Return False
    End If


    ' Both credentials must contain more than spaces before the service is asked to log in.
    If Properties.Username.Trim = "" Then
      MessageBox.Show("Es ist kein Benutzername festgelegt.", Application.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return (False)
    End If

    If Properties.Password.Trim = "" Then
      MessageBox.Show("Es ist kein Kennwort festgelegt.", Application.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return (False)
    End If

    If _CloudService Is Nothing Then
      _CloudService = New clsCloudService(Me.Application)
      With _CloudService
        .IsForSync = False
        .IsQueryLogin = False
        .IsCheckWebConnection = True
      End With
    End If

    _CloudService.Username = Properties.Username.Trim
    ' The password is passed as entered, while the username above is trimmed.
    _CloudService.Password = Properties.Password

    ' A result below 1 from CheckLoginData counts as a failed login.
    If _CloudService.CheckLoginData("") < 1 Then
      MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", Application.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return (False)
    End If

    ' A valid login alone is not enough; the account must also carry upload rights.
    If _CloudService.CanUploadData = False Then
      MessageBox.Show("Sie besitzen keine Berechtigung, Daten in das Portal datenportal.example heraufzuladen.", Application.Version.AppTitle,
                      MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Return (False)
    End If


    If ShowProgress = True Then
      _Progress = New Standard.Components.Forms.frmProgress(False)
      With _Progress
        .AllowCancel = True
        .Title = Application.Version.AppTitle
        .MinValue = 0
        .MaxValue = 100
        .MinValueMaster = 0
        ' Twelve master steps match the twelve ExportTable calls in DoExport, each of which
        ' advances the master bar by one; the inner bar is rescaled for every table.
        .MaxValueMaster = 12
        .Value = 0
        .ValueMaster = 0
        .IsWithMaster = True
        .Increment = 1
        .IncrementMaster = 1
        .InfoText = "Daten werden exportiert... Bitte warten..."
        .Show(Application.System.MainWindow)
        .Refresh()
      End With
      ' Lets the window paint before the long export begins.
      System.Windows.Forms.Application.DoEvents()
    End If


    ' Fresh collections on every run, so GUIDs from an earlier export are not uploaded again.
    _GUID_Beobachter = New clsGUIDCollection(Application)
    _GUID_Orte = New clsGUIDCollection(Application)
    _GUID_Regionen = New clsGUIDCollection(Application)
    _GUID_Files = New clsGUIDCollection(Application)


    ' Sets the same MaxQueryLength on all five collections before their Querys strings are spliced
    ' into IN (...) lists.
    _GUID_Beobachter.MaxQueryLength = 1000
    _GUID_Orte.MaxQueryLength = 1000
    _GUID_Regionen.MaxQueryLength = 1000
    _GUID_Files.MaxQueryLength = 1000
    Observations.MaxQueryLength = 1000

    Return (True)

  End Function

  ''' <summary>
  ''' Can run more than once per export: after a cancel both ExportTable and DoExport call it, and
  ''' each step checks for Nothing first.
  ''' </summary>
  Friend Function StopExport() As Boolean

    If _Progress IsNot Nothing Then
      _Progress.CloseProgress()
    End If

    _Progress = Nothing
    If _CloudService IsNot Nothing Then
      _CloudService = Nothing
    End If
    System.Windows.Forms.Application.DoEvents()

    Return (True)

  End Function

  ''' <summary>
  ''' ExportTable returns -1 or 0 as Integer, which AndAlso converts to True or False; once a call
  ''' yields False, AndAlso skips every later ExportTable call, but the Insert steps still run.
  ''' </summary>
  Public Function DoExport() As Boolean

    Dim bErg As Boolean = True

    WorkState = clsEnums.eExportState.InProgress

    ' The eight tables here are all selected through the observation GUIDs; uploading tblDaten,
    ' tblHerkunft and tblAufnahme is what fills _GUID_Orte and _GUID_Beobachter, so these must run
    ' before the lookups below.
    bErg = bErg AndAlso ExportTable(eCloudTables.tblDaten, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblAtlas, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblHerkunft, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblSammlung, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblDatenbankherkunft, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblMonitoringDaten, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblAufnahme, Observations)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblLiteratur, Observations)


    ' Order matters: parent places are added before regions are looked up, so regions of parent
    ' places are included, and parent regions are added only after the direct regions are known.
    InsertParentsOrte(_GUID_Orte)
    InsertRegionen(_GUID_Orte)
    InsertParentsRegionen(_GUID_Regionen)
    ' Geometry and region uploads add caretakers, owners and similar people to _GUID_Beobachter,
    ' so the person expansion and upload have to follow them.
    bErg = bErg AndAlso ExportTable(eCloudTables.tblGeometrie, _GUID_Orte)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblRegionen, _GUID_Regionen)

    InsertParentsBeobachter(_GUID_Beobachter)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblBeobachter, _GUID_Beobachter)

    ' Files are looked up for the observations and for every collected place, including parent
    ' places.
    InsertFiles(Observations, _GUID_Orte)
    bErg = bErg AndAlso ExportTable(eCloudTables.tblFiles, _GUID_Files)


    ' Runs even when a table failed or was canceled, and leaves the object ready for another
    ' StartExport.
    StopExport()

    WorkState = clsEnums.eExportState.NoWork

    RaiseEvent WorkDone()

    ' False when any table reported a failed upload or a cancel.
    Return bErg

  End Function


  ''' <summary>
  ''' Adds each non-empty parent place of the given places to _GUID_Orte and recurses on the parents
  ''' found at this level; recursion ends when a level finds no non-empty parent. Example: place A
  ''' with parent B, B with parent C, C without parent: the first call adds B, the second adds C,
  ''' the third finds none and stops.
  ''' </summary>
  Private Sub InsertParentsOrte(ByVal oOrte As clsGUIDCollection)

    Dim oParentOrte As New clsGUIDCollection(Application)
    Dim DB_DataSet As DataSet = Nothing

    For Each sQuery As String In oOrte.Querys

      ' Frees the previous chunk's dataset before the next query; the last one is freed after the
      ' loop.
      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_Parent AS GUID_Parent FROM tblGeometrie WHERE GUID_Ort IN (" & sQuery & ")")
      ' The empty branches let a missing or empty result move on to the next chunk.
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else
        For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(DB_Row("GUID_Parent"), "").ToString) = True Then Continue For
          oParentOrte.Add(NZ(DB_Row("GUID_Parent"), "").ToString)
          _GUID_Orte.Add(NZ(DB_Row("GUID_Parent"), "").ToString)
        Next
      End If

    Next

    DisposeDataset(DB_DataSet)

    If oParentOrte.Count > 0 Then InsertParentsOrte(oParentOrte)

  End Sub

  ''' <summary>
  ''' Follows two links from each person, GUID_Ansprechberinger and GUID_VerweisBeobachter, and
  ''' recurses on the persons newly added at this level.
  ''' </summary>
  Private Sub InsertParentsBeobachter(ByVal oBeobachter As clsGUIDCollection)

    Dim oParentBeobachter As New clsGUIDCollection(Application)
    Dim nCount As Integer = 0
    Dim DB_DataSet As DataSet = Nothing

    For Each sQuery As String In oBeobachter.Querys

      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_Ansprechberinger AS GUID_Ansprechberinger FROM tblBeobachter WHERE GUID_Beobachter IN (" & sQuery & ")")
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else

        For Each dr As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(dr("GUID_Ansprechberinger"), "").ToString) = True Then Continue For
          ' Comparing the count before and after Add queues a GUID for the next level only when it
          ' made _GUID_Beobachter grow, so persons already collected are not walked again.
          nCount = _GUID_Beobachter.Count
          _GUID_Beobachter.Add(NZ(dr("GUID_Ansprechberinger"), "").ToString)
          If _GUID_Beobachter.Count > nCount Then oParentBeobachter.Add(NZ(dr("GUID_Ansprechberinger"), "").ToString)
        Next

        DisposeDataset(DB_DataSet)
        ' The second link is queried only when the first query for the same chunk returned rows.
        DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_VerweisBeobachter AS GUID_VerweisBeobachter FROM tblBeobachter WHERE GUID_Beobachter IN (" & sQuery & ")")
        If DB_DataSet Is Nothing Then
        ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
        Else

          For Each dr As DataRow In DB_DataSet.Tables(0).Rows
            If GUID_Empty(NZ(dr("GUID_VerweisBeobachter"), "").ToString) = True Then Continue For
            nCount = _GUID_Beobachter.Count
            _GUID_Beobachter.Add(NZ(dr("GUID_VerweisBeobachter"), "").ToString)
            If _GUID_Beobachter.Count > nCount Then oParentBeobachter.Add(NZ(dr("GUID_VerweisBeobachter"), "").ToString)
          Next

        End If

      End If

    Next

    DisposeDataset(DB_DataSet)

    If oParentBeobachter.Count > 0 Then InsertParentsBeobachter(oParentBeobachter)

  End Sub

  ''' <summary>
  ''' Collects the regions mapped to the given places in a single pass without recursion; parent
  ''' regions are added afterwards by InsertParentsRegionen.
  ''' </summary>
  Private Sub InsertRegionen(ByVal oOrte As clsGUIDCollection)

    Dim DB_DataSet As DataSet = Nothing

    For Each sQuery As String In oOrte.Querys
      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_Region AS GUID_Region FROM tblGeometrieRegionMapping WHERE GUID_Ort IN (" & sQuery & ")")
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else
        For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(DB_Row("GUID_Region"), "").ToString) = True Then Continue For
          _GUID_Regionen.Add(NZ(DB_Row("GUID_Region"), "").ToString)
        Next
      End If
    Next

    DisposeDataset(DB_DataSet)

  End Sub

  ''' <summary>
  ''' Same recursion as InsertParentsOrte, on tblRegionen: each non-empty parent goes into
  ''' _GUID_Regionen and becomes the input of the next level.
  ''' </summary>
  Private Sub InsertParentsRegionen(ByVal oRegionen As clsGUIDCollection)

    Dim oParentRegionen As New clsGUIDCollection(Application)
    Dim DB_DataSet As DataSet = Nothing

    For Each sQuery As String In oRegionen.Querys

      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_Parent AS GUID_Parent FROM tblRegionen WHERE GUID_Region IN (" & sQuery & ")")
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else
        For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(DB_Row("GUID_Parent"), "").ToString) = True Then Continue For
          oParentRegionen.Add(NZ(DB_Row("GUID_Parent"), "").ToString)
          _GUID_Regionen.Add(NZ(DB_Row("GUID_Parent"), "").ToString)
        Next
      End If

    Next

    DisposeDataset(DB_DataSet)

    If oParentRegionen.Count > 0 Then InsertParentsRegionen(oParentRegionen)

  End Sub

  ''' <summary>
  ''' Gathers file GUIDs from tblFilesMapping for three kinds of parents: the observations
  ''' themselves, the places, and the timeline and journal entries that belong to those places.
  ''' </summary>
  Private Sub InsertFiles(ByVal oBeobachtungen As clsGUIDCollection, ByVal oOrte As clsGUIDCollection)

    Dim DB_DataSet As DataSet = Nothing

    ' Cleared first so only the files of the current collections are uploaded.
    _GUID_Files.Clear()

    For Each sQuery As String In oBeobachtungen.Querys
      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_File AS GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (" & sQuery & ")")
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else
        For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(DB_Row("GUID_File"), "").ToString) = True Then Continue For
          _GUID_Files.Add(NZ(DB_Row("GUID_File"), "").ToString)
        Next
      End If
    Next

    For Each sQuery As String In oOrte.Querys

      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_File AS GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (" & sQuery & ")")
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else
        For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(DB_Row("GUID_File"), "").ToString) = True Then Continue For
          _GUID_Files.Add(NZ(DB_Row("GUID_File"), "").ToString)
        Next
      End If

      DisposeDataset(DB_DataSet)
      ' Files attached to timeline entries of the places are found through a subquery on
      ' tblGeometrieTimeLine.
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_File AS GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_GeometrieTimeLine FROM tblGeometrieTimeLine WHERE GUID_Ort IN (" & sQuery & "))")
      If DB_DataSet Is Nothing Then
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
      Else
        For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
          If GUID_Empty(NZ(DB_Row("GUID_File"), "").ToString) = True Then Continue For
          _GUID_Files.Add(NZ(DB_Row("GUID_File"), "").ToString)
        Next
      End If

      DisposeDataset(DB_DataSet)
      DB_DataSet = Application.Database.GetDataset("SELECT DISTINCT GUID_File AS GUID_File FROM tblFilesMapping WHERE GUID_Parent IN (SELECT DISTINCT GUID_GeometrieJournal FROM tblGeometrieJournal WHERE GUID_Ort IN (" & sQuery & "))")
      ' Continue For here skips only the rest of this chunk, which has no further steps, so it
      ' acts like the nested If blocks above.
      If DB_DataSet Is Nothing Then Continue For
      If DB_DataSet.Tables(0).Rows.Count = 0 Then Continue For
      For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
        If GUID_Empty(NZ(DB_Row("GUID_File"), "").ToString) = True Then Continue For
        _GUID_Files.Add(NZ(DB_Row("GUID_File"), "").ToString)
      Next

    Next

    DisposeDataset(DB_DataSet)

  End Sub

  ''' <summary>
  ''' Uploads the rows for one table, piece by piece, then their dependent tables. Returns -1 when
  ''' finished and 0 when canceled or when an upload returned no dataset; a cancel has already
  ''' stopped the export and raised WorkCanceled.
  ''' </summary>
  Private Function ExportTable(ByVal nTable As clsCloudTables.eCloudTables, ByVal GUID_Collection As clsGUIDCollection) As Integer

    Dim dsCloudData As DataSet = Nothing
    Dim DB_DataSet As DataSet = Nothing
    Dim sSQL As String = ""
    Dim sDependentSQL As String = ""
    Dim sDependentDeleteSQL As String = ""

    Dim nWorkErrors As Integer = 0
    Dim bUploadFailed As Boolean = False
    ' Supplies the table name, key field names and the list of dependent tables used for the
    ' upload.
    Dim oCloudTable As New clsCloudTable(Application, nTable)

    If _Progress IsNot Nothing Then
      With _Progress
        .PerformStepMaster()
        .MinValue = 0
        ' The inner bar counts the query chunks of this table, one step per chunk.
        .MaxValue = GUID_Collection.Querys.Count
        .Value = 0
        .InfoText = "Verarbeite Tabelle: " & oCloudTable.TableName & "... Bitte warten..."
        .FooterText = ""
        .IsShowFooterText = False
      End With
    End If
    System.Windows.Forms.Application.DoEvents()

    For Each sQuery As String In GUID_Collection.Querys

      If _Progress IsNot Nothing Then
        _Progress.PerformStep()
      End If

      ' Cancel is checked at the start of every chunk, in every pass of the dependent loop and
      ' after each chunk's dependents.
      If WorkState = clsEnums.eExportState.CancelQuestioned Then
        StopExport()
        WorkState = clsEnums.eExportState.NoWork
        RaiseEvent WorkCanceled()
        Return 0
      End If

      ' tblAtlas, tblHerkunft, tblSammlung, tblDatenbankherkunft and tblAufnahme are reached
      ' through key columns of the selected tblDaten rows; the other tables are filtered directly
      ' by the chunk.
      Select Case oCloudTable.CloudTable

        Case eCloudTables.tblAtlas
          sSQL = "SELECT * FROM tblAtlas WHERE tblAtlas.GUID_Atlas IN (SELECT DISTINCT GUID_Atlas FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & "))"

        Case eCloudTables.tblHerkunft
          sSQL = "SELECT * FROM tblHerkunft WHERE tblHerkunft.GUID_Herkunft IN (SELECT DISTINCT GUID_Herkunft FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & "))"

        Case eCloudTables.tblSammlung
          sSQL = "SELECT * FROM tblSammlung WHERE tblSammlung.GUID_Sammlung IN (SELECT DISTINCT GUID_Sammlung FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & "))"

        ' Literature is taken both when mapped to an observation and when mapped to the species
        ' (ID_Art) of an observation, joined by UNION.
        Case eCloudTables.tblLiteratur
          sSQL = "SELECT * FROM tblLiteratur WHERE tblLiteratur.GUID_Literatur IN (" &
            "SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE tblLiteraturMapping.GUID_Daten IN (" & sQuery & ")" &
            " UNION " &
            "SELECT DISTINCT GUID_Literatur FROM tblLiteraturMapping WHERE tblLiteraturMapping.ID_Art IN (SELECT DISTINCT ID_Art FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & ")))"

        Case eCloudTables.tblDatenbankherkunft
          sSQL = "SELECT * FROM tblDatenbankherkunft WHERE tblDatenbankherkunft.GUID_Datenbankherkunft IN (SELECT DISTINCT GUID_Datenbankherkunft FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & "))"

        Case eCloudTables.tblMonitoringDaten
          sSQL = "SELECT * FROM tblMonitoringDaten WHERE tblMonitoringDaten.GUID_Daten IN (" & sQuery & ")"

        Case eCloudTables.tblGeometrie
          sSQL = "SELECT * FROM tblGeometrie WHERE tblGeometrie.GUID_Ort IN (" & sQuery & ")"

        Case eCloudTables.tblRegionen
          sSQL = "SELECT * FROM tblRegionen WHERE tblRegionen.GUID_Region IN (" & sQuery & ")"

        Case eCloudTables.tblBeobachter
          sSQL = "SELECT * FROM tblBeobachter WHERE tblBeobachter.GUID_Beobachter IN (" & sQuery & ")"

        Case eCloudTables.tblFiles
          sSQL = "SELECT * FROM tblFiles WHERE tblFiles.GUID_File IN (" & sQuery & ")"

        Case eCloudTables.tblDaten
          sSQL = "SELECT * FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & ")"

        Case eCloudTables.tblAufnahme
          ' Recordings are matched through the observations' GUID_Group column.
          sSQL = "SELECT * FROM tblAufnahme WHERE tblAufnahme.GUID_Aufnahme IN (SELECT DISTINCT GUID_Group FROM tblDaten WHERE tblDaten.GUID_Daten IN (" & sQuery & "))"

      End Select

      DisposeDataset(DB_DataSet)
      ' Reads through the OLE DB connection inside the database's current transaction; a missing
      ' or empty result skips the chunk without counting as a failure.
      DB_DataSet = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, False, Application.Database.OLEDBTransaction, True, 0)
      If DB_DataSet Is Nothing Then
        Continue For
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
        Continue For
      End If

      ' Before uploading, referenced place and person GUIDs are collected from the local rows, so
      ' the later tables in DoExport include them.
      Select Case nTable
        Case eCloudTables.tblDaten
          For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
            If GUID_Empty(NZ(DB_Row("GUID_Ort"), "").ToString) = False Then _GUID_Orte.Add(NZ(DB_Row("GUID_Ort"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_Beobachter"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Beobachter"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_Bestimmer"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Bestimmer"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_GeprueftVon"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_GeprueftVon"), "").ToString)
          Next

        Case eCloudTables.tblHerkunft
          For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
            If GUID_Empty(NZ(DB_Row("GUID_Ort"), "").ToString) = False Then _GUID_Orte.Add(NZ(DB_Row("GUID_Ort"), "").ToString)
          Next

        Case eCloudTables.tblGeometrie
          For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
            If GUID_Empty(NZ(DB_Row("GUID_Betreuer"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Betreuer"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_Paechter"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Paechter"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_Eigentuemer"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Eigentuemer"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_Bearbeiter"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Bearbeiter"), "").ToString)
          Next

        Case eCloudTables.tblRegionen
          For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
            If GUID_Empty(NZ(DB_Row("GUID_Zentrale"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Zentrale"), "").ToString)
          Next

        Case eCloudTables.tblAufnahme
          For Each DB_Row As DataRow In DB_DataSet.Tables(0).Rows
            If GUID_Empty(NZ(DB_Row("GUID_Ort"), "").ToString) = False Then _GUID_Orte.Add(NZ(DB_Row("GUID_Ort"), "").ToString)
            If GUID_Empty(NZ(DB_Row("GUID_Beobachter"), "").ToString) = False Then _GUID_Beobachter.Add(NZ(DB_Row("GUID_Beobachter"), "").ToString)
          Next

        Case eCloudTables.tblBeobachter

        Case eCloudTables.tblFiles

      End Select


      ' The service's returned dataset replaces the local one; the dependent SQL below is built
      ' from this returned dataset, not from the local rows.
      DB_DataSet = _CloudService.DatenToServer(DB_DataSet, oCloudTable.TableName, oCloudTable.GUID_FieldName, oCloudTable.ID_FieldName)
      ' Only a Nothing result counts as a failed upload; the remaining chunks are still sent.
      If DB_DataSet Is Nothing Then
        bUploadFailed = True
        Continue For
      ElseIf DB_DataSet.Tables(0).Rows.Count = 0 Then
        Continue For
      End If

      ' Progress counts only the observation rows the service returned.
      Select Case nTable
        Case eCloudTables.tblDaten
          _NumWorkDone = _NumWorkDone + DB_DataSet.Tables(0).Rows.Count
      End Select

      If oCloudTable.CloudDependentTables.Count > 0 Then

        ' Dependent tables are processed in list order, each with its own retry counter.
        For nTableIndex As Integer = 0 To oCloudTable.CloudDependentTables.Count - 1
          nWorkErrors = 0
          If _Progress IsNot Nothing Then
            With _Progress
              .FooterText = "Verarbeite Tabelle: " & oCloudTable.CloudDependentTables(nTableIndex).TableName
              .IsShowFooterText = True
            End With
          End If
          System.Windows.Forms.Application.DoEvents()
          Do
            If WorkState = clsEnums.eExportState.CancelQuestioned Then
              StopExport()
              WorkState = clsEnums.eExportState.NoWork
              RaiseEvent WorkCanceled()
              Return 0
            End If
            ' DatasetSQL is built for the application's DBMS, while DeleteSQL below is always
            ' built for Access.
            sDependentSQL = oCloudTable.CloudDependentTables(nTableIndex).DatasetSQL(DB_DataSet, Application.Database.DBMS)
            If sDependentSQL.Trim = "" Then Exit Do
            sDependentDeleteSQL = oCloudTable.CloudDependentTables(nTableIndex).DeleteSQL(DB_DataSet, Standard.BaseClasses.Enums.eDBMS.eAccess)
            dsCloudData = Application.Database.GetDataset(sDependentSQL)
            If dsCloudData Is Nothing Then Exit Do
            If dsCloudData.Tables(0).Rows.Count = 0 Then Exit Do
            ' Exits on success; the loop also ends when there is no SQL or no data.
            If _CloudService.DatenToServerDependent(dsCloudData, oCloudTable.CloudDependentTables(nTableIndex).TableName, oCloudTable.CloudDependentTables(nTableIndex).GUID_FieldName, oCloudTable.CloudDependentTables(nTableIndex).ID_FieldName, sDependentDeleteSQL) Then Exit Do
            nWorkErrors += 1
            ' Each pass rebuilds the same SQL from the same dataset, so a failing upload is
            ' retried; as the counter must exceed 10, a dependent table gets at most 11 attempts
            ' and is then given up without marking the table as failed.
            If nWorkErrors > 10 Then Exit Do
          Loop
        Next

        If _Progress IsNot Nothing Then
          With _Progress
            .FooterText = ""
            .IsShowFooterText = False
          End With
        End If
        System.Windows.Forms.Application.DoEvents()

      End If

      If WorkState = clsEnums.eExportState.CancelQuestioned Then
        StopExport()
        WorkState = clsEnums.eExportState.NoWork
        RaiseEvent WorkCanceled()
        Return 0
      End If

    Next

    Select Case nTable
      Case eCloudTables.tblDaten
        ' Runs only when the table was not canceled and every upload returned a dataset. It records
        ' every GUID in the collection, not only those the service returned.
        If bUploadFailed = False Then Application.NetObjects.Functions.AddGUIDsDatenToExport(Application, GUID_Collection.GUIDs, _GUID_Export)
    End Select

    ' Returns 0 for a failed upload so DoExport's AndAlso chain stops, and -1, which converts to
    ' True, otherwise.
    If bUploadFailed Then Return 0
    Return -1

  End Function

  ''' <summary>
  ''' Only sets the state after confirmation; the running export sees CancelQuestioned at its next
  ''' check, stops and raises WorkCanceled.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked

    If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
      WorkState = clsEnums.eExportState.CancelQuestioned
      _Progress.CloseProgress()
      System.Windows.Forms.Application.DoEvents()
    End If

  End Sub

#End Region


End Class
