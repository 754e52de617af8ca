' Downloads observation records from a remote REST service through clsREST_InSax and imports them
' into the local database as observations of category Wirbellose. StartImport logs in, prepares
' and downloads a DataTable, asks for confirmation on large downloads and opens an optional
' progress form; ImportData then snapshots existing GUIDs, resets the per-run caches and hands the
' rows to ImportBeobachtungen. That loop skips duplicate, deleted, locked or species-less rows,
' normalises dates, builds a clsMultiImport_Beobachtung for each row, and either queues it for
' batched insert through clsMultiImport or overwrites an existing record through clsBeobachtung.
' Observer, origin and collection references are resolved by the GetGUID functions, which cache
' results in per-run dictionaries. Cancelling flows from the progress form's button into
' WorkState, which the loop checks before each row.
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Forms
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.MultiBaseCS.Interfaces.clsEnums

Public Class clsImport_REST_InSax


#Region " clsImport_REST_InSax - Variables - New - Destroy"

  ''' <summary>
  ''' Shared timeout value, passed to clsMultiImport and to every DCount and DLookup call made by
  ''' this class.
  ''' </summary>
  Private Const cCommandTimeOut As Integer = 300

  ''' <summary>
  ''' Created on first use by the REST property; the same instance serves login, download and the
  ''' cancel request.
  ''' </summary>
  Private _REST As clsREST_InSax = Nothing
  ''' <summary>
  ''' Created on first use by the MultiImport property and reused across imports; always access it
  ''' through that property.
  ''' </summary>
  Private _MultiImport As clsMultiImport = Nothing
  ''' <summary>
  ''' Written only onto each clsMultiImport_Beobachtung; the setter trims it.
  ''' </summary>
  Private _GUID_User As String = ""
  ''' <summary>
  ''' Written onto each queued observation and onto every Beobachter, Herkunft and Sammlung record
  ''' the GetGUID functions create.
  ''' </summary>
  Private _GUID_Import As String = ""
  ''' <summary>
  ''' Holds the downloaded rows for the current run; StartImport disposes it and sets it to Nothing
  ''' once ImportData returns, also after a cancel.
  ''' </summary>
  Private _DataTable_Import As DataTable

  ''' <summary>
  ''' Declared WithEvents so that _Progress_CancelClicked receives CancelClicked; it stays Nothing
  ''' when ShowProgress is False, so every use is null-checked.
  ''' </summary>
  Private WithEvents _Progress As frmProgress

  ''' <summary>
  ''' Snapshot of GUID_Daten in tblDaten, loaded once per run by ImportData; ExistsBeobachtung
  ''' compares against it in FormatGUID_Std form.
  ''' </summary>
  Private _List_GUID_Daten As List(Of String) = Nothing
  ''' <summary>
  ''' Snapshot of GUID_Daten in tblTrash; a GUID found here also counts as existing.
  ''' </summary>
  Private _List_GUID_Trash As List(Of String) = Nothing
  ''' <summary>
  ''' Snapshot of GUID_DR in tblDeletedRecords; rows with these GUIDs are never imported.
  ''' </summary>
  Private _List_GUID_Deleted As List(Of String) = Nothing
  ''' <summary>
  ''' GUIDs already handled in this run, in FormatGUID_Std form, so repeated rows inside one
  ''' download are processed only once; cleared at the start of each run.
  ''' </summary>
  Private _List_GUID_DatenImport As List(Of String) = New List(Of String)

  ''' <summary>
  ''' Per-run caches for GetGUIDBeobachter, GetGUIDHerkunft and GetGUIDSammlung; keys are either a
  ''' FormatGUID_Std GUID or a trimmed, upper-cased name, values are the GUIDs to store.
  ''' </summary>
  Private _Mapping_Beobachter_Founded As Dictionary(Of String, String) = New Dictionary(Of String, String)
  Private _Mapping_Herkunft_Founded As Dictionary(Of String, String) = New Dictionary(Of String, String)
  Private _Mapping_Sammlung_Founded As Dictionary(Of String, String) = New Dictionary(Of String, String)

  ''' <summary>
  ''' When False, rows whose GUID already exists in tblDaten or tblTrash are skipped instead of
  ''' updated.
  ''' </summary>
  Public Property OverwriteData As Boolean = True
  ''' <summary>
  ''' When False no progress form is shown, so the user has no cancel button during the import.
  ''' </summary>
  Public Property ShowProgress As Boolean = True
  ''' <summary>
  ''' One clsLogItem per row whose store failed; cleared after each successful download.
  ''' </summary>
  Public ReadOnly Property ImportErrors As List(Of clsLogItem) = New List(Of clsLogItem)
  ''' <summary>
  ''' NumToWork is set to the downloaded row count; each WorkStep call advances NumDone, whether the
  ''' row was imported or skipped.
  ''' </summary>
  Public ReadOnly Property ImportStat As New clsImportStat
  ''' <summary>
  ''' Must be set before StartImport; supplies client ID, credentials and date range, and receives
  ''' the session and download tokens.
  ''' </summary>
  Public Property Properties As clsImport_REST_InSax_Properties = Nothing
  Public Property Application As clsApplication
  ''' <summary>
  ''' StartImport runs only from NoImport; ImportData sets InProgress and the cancel handler sets
  ''' CancelQuestioned.
  ''' </summary>
  Public Property WorkState As eImportState = eImportState.NoImport

  Public Sub New(ByVal Application As clsApplication)
    Me.Application = Application
  End Sub

#End Region

#Region " clsImport_REST_InSax - Startup"

  ''' <summary>
  ''' Creates and configures the importer once: command timeout, flush intervals of 100 and 250, and
  ''' bulk import enabled.
  ''' </summary>
  Private ReadOnly Property MultiImport As clsMultiImport
      Get
          If (_MultiImport Is Nothing) Then
              _MultiImport = New clsMultiImport(Application)
              _MultiImport.CommandTimeOut = cCommandTimeOut
              _MultiImport.FlushIntervall_MultiInsert = 100
              _MultiImport.FlushIntervall_BulkImport = 250
              _MultiImport.AllowBulkImport = True
              _MultiImport.CommandTimeOut = cCommandTimeOut
          End If

          Return _MultiImport
      End Get
  End Property

  ''' <summary>
  ''' Created on first use so that the login, the download and the cancel flag all share one service
  ''' object.
  ''' </summary>
  Private ReadOnly Property REST As clsREST_InSax
      Get
          If (_REST Is Nothing) Then
              _REST = New clsREST_InSax(Application)
          End If

          Return _REST
      End Get
  End Property

  ''' <summary>
  ''' Value must not be Nothing, since the setter calls Trim on it.
  ''' </summary>
  Public Property GUID_Import As String
      Get
          Return _GUID_Import
      End Get
      Set(value As String)
          _GUID_Import = value.Trim
      End Set
  End Property

  Public Property GUID_User As String
      Get
          Return _GUID_User
      End Get
      Set(value As String)
          _GUID_User = value.Trim
      End Set
  End Property

  ''' <summary>
  ''' Forwards ImportStat.NumToWork, which equals the downloaded row count after a download.
  ''' </summary>
  Public ReadOnly Property NumToWork As Integer
      Get
          Return ImportStat.NumToWork
      End Get
  End Property

  Public ReadOnly Property NumWorkDone As Integer
      Get
          Return ImportStat.NumDone
      End Get
  End Property

  ''' <summary>
  ''' Returns Cancel on every early exit and Successful once ImportData has run; a cancel during the
  ''' row loop is reported through WorkCanceled, not through this result.
  ''' </summary>
  Public Function StartImport() As eImportResult
      Dim SessionToken As String
      Dim DownloadToken As String
      Dim NumToDownload As Integer = 0

      ' Blocks a second start while a run or a pending cancel is active.
      If (WorkState <> eImportState.NoImport) Then
          Return eImportResult.Cancel
      End If

      ' Without an OLE DB connection nothing can be stored, so the import stops without a message.
      If (Application.Database.OLEDBConnection Is Nothing) Then
          Return eImportResult.Cancel
      End If

      ' Properties must be set; an empty session token means the login failed and the user is
      ' warned.
      SessionToken = REST.CheckLoginData(Properties.ClientID, Properties.EMailAdresse, Properties.Password)
      If (SessionToken.Trim = "") Then
          MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Return eImportResult.Cancel
      End If
      Properties.SessionToken = SessionToken

      ' Returns the token that DownloadData needs and reports the record count through
      ' NumToDownload, which starts at 0 and is tested afterwards.
      DownloadToken = REST.DownloadPrepare(Properties.ClientID, Properties.SessionToken, Properties.StartDatum, Properties.EndDatum, NumToDownload)
      Properties.DownloadToken = DownloadToken

      If (NumToDownload = 0) Then
          MessageBox.Show("Es sind keine Daten in dem angegebenen Zeitraum enthalten.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Return eImportResult.Cancel
      End If

      ' Above 20000 records the user must confirm; any answer other than Yes cancels before
      ' anything is downloaded.
      If (NumToDownload > 20000) Then
          If (MessageBox.Show("Der angegebene Zeitraum enthält " & NumToDownload & " Datensätze." & vbCrLf & vbCrLf & "Möchten Sie trotzdem fortsetzen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> DialogResult.Yes) Then
              Return eImportResult.Cancel
          End If
      End If

      ' The download blocks the caller, so the host is told to show a wait bar before it and close
      ' it after it.
      RaiseEvent ShowWaitBar("Die Daten werden vom Portal heruntergeladen... Bitte warten...")
      _DataTable_Import = REST.DownloadData(Properties.ClientID, Properties.SessionToken, Properties.DownloadToken)
      RaiseEvent CloseWaitBar()

      ' An empty table cancels here, before the statistics are reset or a progress form appears.
      If (_DataTable_Import.Rows.Count = 0) Then
          MessageBox.Show("Es sind keine Daten zum Import vorhanden.", Application.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
          Return eImportResult.Cancel
      End If

      ' Statistics are reset before the progress form is built, so MaxValue uses the new row
      ' count.
      ImportErrors.Clear()
      ImportStat.NumToWork = _DataTable_Import.Rows.Count
      ImportStat.NumDone = 0

      RaiseEvent CloseWaitBar()
      If (ShowProgress = True) Then
          _Progress = New frmProgress(False)
          With _Progress
              ' Enables the cancel button whose click is handled by _Progress_CancelClicked.
              .AllowCancel = True
              .Title = Application.Version.AppTitle
              .MinValue = 0
              .MaxValue = NumToWork
              .Value = 0
              .Increment = 1

              .InfoText = "Beobachtungen werden importiert... Bitte warten..."
              .Show(Application.System.MainWindow)

              .Refresh()
          End With
          ' Lets the form paint before the import loop starts running on this thread.
          System.Windows.Forms.Application.DoEvents()
      End If

      ' Runs synchronously; the loop keeps the UI alive by calling DoEvents after each row.
      ImportData()

      If (_DataTable_Import IsNot Nothing) Then
          _DataTable_Import.Dispose()
          _DataTable_Import = Nothing
      End If

      ' Null-conditional, because ImportData normally has already closed the form and set it to
      ' Nothing.
      _Progress?.CloseProgress()
      _Progress?.Dispose()
      _Progress = Nothing

      Return eImportResult.Successful
  End Function


  ''' <summary>
  ''' Lets the host close and dispose the progress form itself; it does nothing when no form exists.
  ''' </summary>
  Public Sub CloseProgress()
      _Progress?.CloseProgress()
      _Progress?.Dispose()
      _Progress = Nothing
  End Sub

#End Region

#Region " clsImport_REST_InSax - Import"

  ''' <summary>
  ''' Prepares the run state, then calls ImportBeobachtungen; the order matters because the loop
  ''' depends on the GUID snapshots, the cleared caches and the InProgress state set here.
  ''' </summary>
  Private Sub ImportData()
      WorkState = eImportState.InProgress

      If (_List_GUID_DatenImport IsNot Nothing) Then
          _List_GUID_DatenImport.Clear()
      End If

      '--- Liste aller GUID_Daten anlegen ---
      _List_GUID_Daten = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDaten", "GUID_Daten")
      ' Trashed records are loaded too, so ExistsBeobachtung treats them like live records.
      _List_GUID_Trash = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblTrash", "GUID_Daten")
      ' Deleted record GUIDs come from the GUID_DR column rather than GUID_Daten.
      _List_GUID_Deleted = Application.NetObjects.Functions.GetAllGUIDValues(Application, "tblDeletedRecords", "GUID_DR")
      '--- Liste aller GUID_Daten anlegen ---


      '--- Memorydata Textdaten aktualisieren ---
      Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
      ' The same three MemoryData types are cleared again inside the GetGUID functions whenever a
      ' new record is stored.
      Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Herkunft)
      Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Sammlung)
      '--- Memorydata Textdaten aktualisieren ---

      _Mapping_Beobachter_Founded.Clear()
      ' Clearing the dictionaries keeps mappings from an earlier run out of this one.
      _Mapping_Herkunft_Founded.Clear()
      _Mapping_Sammlung_Founded.Clear()

      ImportBeobachtungen()

      ' After a normal run WorkState is still InProgress, so WorkDone is raised; after a cancel
      ' the loop has already reset it to NoImport and raised WorkCanceled, so WorkDone is skipped.
      If (WorkState <> eImportState.NoImport) Then
          WorkState = eImportState.NoImport
          _Progress?.CloseProgress()
          RaiseEvent WorkDone()
      End If

      ' Also closes a form left open when WorkDone was not raised.
      If (_Progress IsNot Nothing) Then
          _Progress.CloseProgress()
          _Progress.Dispose()
          _Progress = Nothing
      End If
  End Sub

  ''' <summary>
  ''' Handles each downloaded row in order: cancel check, GUID checks, species and date resolution,
  ''' building the import record, then an update or a queued insert. Every path calls
  ''' ImportStat.WorkStep once per row, so NumDone ends equal to the number of rows reached.
  ''' </summary>
  Private Sub ImportBeobachtungen()
      Dim Taxa As clsArt = Nothing
      Dim MultiImport_Beobachtung As clsMultiImport_Beobachtung
      Dim Beobachtung As clsBeobachtung = Nothing
      ' Collects the text for Bemerkung: an optional date-range note followed by the row's own
      ' remark, joined by CRLF.
      Dim sBeobachterAnzahl As New StringBuilder

      Dim RowHasErrors As Boolean

      ' One-based position of the current row; it is counted before any skip, so it matches the
      ' row's place in the download.
      Dim iLastRow As Integer = 0

      Dim GUID_Beobachtung As String = ""
      Dim GUID_Beobachter As String = ""
      Dim GUID_Bestimmer As String = ""
      Dim GUID_Herkunft As String = ""
      Dim GUID_Sammlung As String = ""
      Dim GUID_GeprueftVon As String = ""

      Dim Exists As Boolean

      Dim ID_Art As Integer = 0
      Dim Art_Wissenschaftlich As String = ""

      Dim Funddatum1 As Date?
      Dim Funddatum2 As Date?
      Dim Monat As Integer = 0
      Dim Jahr As Integer = 0
      Dim ID_GenauigkeitDatum As eGenauigkeit_Datum = eGenauigkeit_Datum.GenauesDatum

      Dim Data As String = ""
      Dim ID As Integer = 0


      For Each Row As DataRow In _DataTable_Import.Rows
        ' Checked before each row, so a cancel takes effect between rows; records already queued
        ' are flushed, later rows are left untouched, and the backing field is reset directly.
        If (_WorkState = eImportState.CancelQuestioned) Then
          MultiImport.Flush()
          _WorkState = eImportState.NoImport
          If (_Progress IsNot Nothing) Then
            _Progress.CloseProgress()
            _Progress = Nothing
          End If
          RaiseEvent WorkCanceled()
          Exit Sub
        End If

        iLastRow += 1

        RowHasErrors = False
        Exists = False
        sBeobachterAnzahl.Clear()

        GUID_Beobachtung = ""
        GUID_Beobachtung = NZ(Row("GUID_Daten"), "").ToString

        ' A missing or invalid GUID gets a new GUID, which bypasses the duplicate, deleted and
        ' exists checks, so such a row is always inserted as new.
        If (Not IsGUID(GUID_Beobachtung.Trim)) Then
          GUID_Beobachtung = Guid.NewGuid.ToString
        Else
          ' Only the first row with a given GUID in one download is processed; later copies are
          ' logged and skipped.
          If (_List_GUID_DatenImport.Contains(GUID_Beobachtung.FormatGUID_Std) = True) Then
            ImportStat.AddInformation("Beobachtung bereits verarbeitet: GUID_Daten: " & GUID_Beobachtung.FormatGUID_Std)
            ImportStat.WorkStep(False, False)
            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
            Continue For
          End If

          ' Records listed in tblDeletedRecords are never imported again, even when OverwriteData
          ' is True.
          If (IsDeletedBeobachtung(GUID_Beobachtung) = True) Then
            ImportStat.AddInformation("Beobachtung bereits gelöscht: GUID_Daten: " & GUID_Beobachtung.FormatGUID_Std)
            ImportStat.WorkStep(False, False)
            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
            Continue For
          End If

          If (ExistsBeobachtung(GUID_Beobachtung) = True) Then
            If (OverwriteData = False) Then
              ImportStat.AddInformation("Beobachtung bereits vorhanden: GUID_Daten: " & GUID_Beobachtung.FormatGUID_Std)

              ImportStat.WorkStep(False, False)
              If (_Progress IsNot Nothing) Then
                _Progress.Value = ImportStat.NumDone
                System.Windows.Forms.Application.DoEvents()
              End If
              Continue For
            End If

            ' Counts active locks for this GUID in tblLockStatus (ID_Locktype > 0 and not flagged
            ' deleted); any such lock skips the row even with OverwriteData True.
            If (Application.NetObjects.Access.DCount(Application.Database.OLEDBConnection, "*", "tblLockStatus", "ID_Locktype > 0 AND (Flag_Deleted = 0 OR Flag_Deleted IS NULL) AND GUID_Item=" & GUID_Beobachtung.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True) > 0) Then
              ImportStat.AddInformation("Beobachtung im Änderungsschutz: GUID_Daten: " & GUID_Beobachtung.FormatGUID_Std)

              ImportStat.WorkStep(False, False)
              If (_Progress IsNot Nothing) Then
                _Progress.Value = ImportStat.NumDone
                System.Windows.Forms.Application.DoEvents()
              End If
              Continue For
            Else
              ' Only existing, unlocked records with OverwriteData True reach the update path.
              Exists = True
            End If
          End If
        End If

        ' The GUID is recorded before the species check, so a later row with the same GUID is
        ' skipped even if this row is dropped for having no species.
        _List_GUID_DatenImport.Add(GUID_Beobachtung.FormatGUID_Std)

        ' A missing ID_Art is resolved from the scientific name through clsArt; if that fails,
        ' ID_Art stays 0 and a dummy species is set later.
        ID_Art = CInt(NZ(Row("ID_Art"), 0))
        Art_Wissenschaftlich = NZ(Row("Art_Wissenschaftlich"), "").ToString()
        ' A row with neither a species ID nor a scientific name is logged and skipped.
        If (ID_Art = 0) Then
          If (Art_Wissenschaftlich.Trim = "") Then
            ImportStat.AddInformation("Keine Art vorhanden: GUID_Daten: " & GUID_Beobachtung.FormatGUID_Std)
            ImportStat.WorkStep(False, False)
            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
            Continue For
          End If

          ' A single clsArt instance is created on first need and reused for the later rows.
          If (Taxa Is Nothing) Then Taxa = New clsArt(Application)
          If (Taxa.ArtFromString(Art_Wissenschaftlich, eKategorie.Keine, False) = True) Then
            ID_Art = Taxa.ID_Art
          End If
        End If

        Funddatum1 = DBValueToNullableDate(Row("Funddatum"), False)
        Funddatum2 = DBValueToNullableDate(Row("Funddatum_Bis"), False)
        Monat = 0
        Jahr = 0
        If ((Funddatum1 IsNot Nothing) AndAlso (Funddatum2 IsNot Nothing)) Then
          ' A range that starts and ends on the same day is treated as a single date: 05.06.2021
          ' to 05.06.2021 leaves Funddatum2 as Nothing.
          If (Funddatum1?.ToString("dd.MM.yyyy") = Funddatum2.Value.ToString("dd.MM.yyyy")) Then
            Funddatum2 = Nothing
          End If
        End If

        ' A numeric ID column is used as it is; otherwise the text is mapped through MemoryData
        ' and used only when the ID found is above 0.
        If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_GenauigkeitDatum"), ""))) = True Then
          ID_GenauigkeitDatum = CInt(NZ(Row("ID_GenauigkeitDatum"), ""))
        Else
          Data = CStr(NZ(Row("GenauigkeitDatum"), ""))
          ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.GenauigkeitDatum, Data.Trim)
          If (ID > 0) Then
            ID_GenauigkeitDatum = CType(ID, eGenauigkeit_Datum)
          End If
        End If

        ' Date rules override the row's precision where they apply; ranges across different months
        ' that do not cover 1 January to 31 December keep Monat and Jahr at 0.
        If (Funddatum1 IsNot Nothing) Then
          If (Funddatum2 IsNot Nothing) Then
            ' Only day and month are compared: 01.01.2020 to 31.12.2020 gives Jahr 2020, no dates
            ' and year precision.
            If ((Funddatum1.Value.Day = 1) AndAlso (Funddatum1.Value.Month = 1) AndAlso (Funddatum2.Value.Day = 31) AndAlso (Funddatum2.Value.Month = 12)) Then
              Jahr = Funddatum1.Value.Year

              Funddatum1 = Nothing
              Funddatum2 = Nothing
              ID_GenauigkeitDatum = eGenauigkeit_Datum.Jahresgenau
            Else
              ' Same month, different days gives month precision while Datum keeps the start date:
              ' 10.06.2021 to 20.06.2021 gives Monat 6, Jahr 2021.
              If ((Funddatum1.Value.Month = Funddatum2.Value.Month) AndAlso (Funddatum1.Value.Day <> Funddatum2.Value.Day)) Then
                Jahr = Funddatum1.Value.Year
                Monat = Funddatum2.Value.Month
                ' The note "Datum bis" is added unless the range covers the whole month: 01.06. to
                ' 30.06. adds none, because the day after 30.06 is 01.07, while 10.06. to 20.06.
                ' adds "Datum bis: 20.06.2021".
                If ((Funddatum1.Value.Day <> 1) OrElse (DateAdd(DateInterval.Day, 1, Funddatum2.Value).Day <> 1)) Then
                  If (sBeobachterAnzahl.Length > 0) Then sBeobachterAnzahl.Append(vbCrLf)
                  sBeobachterAnzahl.Append("Datum bis: " & Funddatum2.Value.ToString("dd.MM.yyyy"))
                End If
                ID_GenauigkeitDatum = eGenauigkeit_Datum.Monatsgenau
              End If
            End If
          Else
            ' A single date gives exact precision together with its month and year.
            Monat = Funddatum1.Value.Month
            Jahr = Funddatum1.Value.Year
            ID_GenauigkeitDatum = eGenauigkeit_Datum.GenauesDatum
          End If
        End If


        ' Built for every row that gets this far; on the update path it only serves as the source
        ' of already converted values.
        MultiImport_Beobachtung = New clsMultiImport_Beobachtung(Application, GUID_Beobachtung)
        With MultiImport_Beobachtung
          '--- 2022-05-28 ---
          '--- für die Logik im Kopiervorgang der Daten notwendig ---
          .Flag_LastImport = True
          '--- 2022-05-28 ---

          .GUID_User = _GUID_User
          .GUID_Import = _GUID_Import

          ' A fixed Datenbankherkunft GUID is set on every queued record.
          .GUID_Datenbankherkunft = "{22B7BAC3-05AF-4D1A-BE80-D16BA691CA1F}"

          .ID_Kategorie = eKategorie.Wirbellose

          If (ID_Art = 0) Then
            ' Used when neither the ID nor the scientific-name lookup produced a species.
            .SetDummyArt(eKategorie.Wirbellose, Art_Wissenschaftlich)
          Else
            .ID_Art = ID_Art
          End If

          .Datum = Funddatum1
          .Monat = Monat

          .Jahr = Jahr
          .ID_GenauigkeitDatum = ID_GenauigkeitDatum
          .Ortsbezeichnung = CStr(NZ(Row("Ortsbezeichnung"), ""))

          ' Missing coordinates become 0.
          .xWGS84 = CDbl(NZ(Row("X"), 0))
          .yWGS84 = CDbl(NZ(Row("Y"), 0))
          ' Optional numeric fields are set only when the value is numeric; otherwise they keep
          ' the defaults of clsMultiImport_Beobachtung.
          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("Hoehe"), ""))) = True Then
            .Hoehe = CInt(NZ(Row("Hoehe"), ""))
          End If

          ' Coded fields from here on follow one pattern: a numeric ID column wins, else the text
          ' column is mapped through MemoryData, and an unmatched text leaves the default.
          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_Toleranz"), ""))) = True Then
            .ID_Toleranz = CInt(NZ(Row("ID_Toleranz"), ""))
          Else
            Data = CStr(NZ(Row("Toleranz"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Toleranz, Data.Trim)
            If (ID > 0) Then
              .ID_Toleranz = ID
            End If
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("Anzahl_Min"), ""))) = True Then
            .AnzahlMin = CInt(NZ(Row("Anzahl_Min"), ""))
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("Anzahl_Max"), ""))) = True Then
            .AnzahlMax = CInt(NZ(Row("Anzahl_Max"), ""))
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_GenauigkeitAnzahl"), ""))) = True Then
            .ID_GenauigkeitAnzahl = CInt(NZ(Row("ID_GenauigkeitAnzahl"), ""))
          Else
            Data = CStr(NZ(Row("GenauigkeitAnzahl"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.GenauigkeitAnzahl, Data.Trim)
            If (ID > 0) Then
              .ID_GenauigkeitAnzahl = ID
            End If
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("AnzahlMaennl"), ""))) = True Then
            .AnzahlMaennlich = CInt(NZ(Row("AnzahlMaennl"), ""))
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("AnzahlWeibl"), ""))) = True Then
            .AnzahlWeiblich = CInt(NZ(Row("AnzahlWeibl"), ""))
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_Einheit"), ""))) = True Then
            .ID_Einheit = CInt(NZ(Row("ID_Einheit"), ""))
          Else
            Data = CStr(NZ(Row("Einheit"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Einheit, Data.Trim)
            If (ID > 0) Then
              .ID_Einheit = ID
            End If
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_Nachweistyp"), ""))) = True Then
            .ID_Nachweistyp = CInt(NZ(Row("ID_Nachweistyp"), ""))
          Else
            Data = CStr(NZ(Row("Nachweistyp"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Nachweistyp, Data.Trim)
            If (ID > 0) Then
              .ID_Nachweistyp = ID
            End If
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_Verhalten"), ""))) = True Then
            .ID_Verhalten = CInt(NZ(Row("ID_Verhalten"), ""))
          Else
            Data = CStr(NZ(Row("Verhalten"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Verhalten, Data.Trim)
            If (ID > 0) Then
              .ID_Verhalten = ID
            End If
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_Qualitaet"), ""))) = True Then
            .ID_Qualitaet = CInt(NZ(Row("ID_Qualitaet"), ""))
          Else
            Data = CStr(NZ(Row("Qualitaet"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Qualitaet, Data.Trim)
            If (ID > 0) Then
              .ID_Qualitaet = ID
            End If
          End If

          If (NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(Row("ID_Reproduktion"), ""))) = True Then
            .ID_Reproduktion = CInt(NZ(Row("ID_Reproduktion"), ""))
          Else
            Data = CStr(NZ(Row("Reproduktion"), ""))
            ID = Application.NetObjects.MemoryData.GetID(clsMemoryData.eMemoryDataType.Reproduktion, Data.Trim)
            If (ID > 0) Then
              .ID_Reproduktion = ID
            End If
          End If

          GUID_Beobachter = NZ(Row("GUID_Beobachter"), "").ToString
          Data = NZ(Row("Beobachter"), "").ToString
          ' Observer, identifier and checker are all resolved through GetGUIDBeobachter and its
          ' shared cache, so one person appearing in several roles maps to one GUID.
          .GUID_Beobachter = GetGUIDBeobachter(GUID_Beobachter, Data)

          Data = NZ(Row("WeitereBeobachter"), "").ToString
          .Zusatz.WeitereBeobachter = Data

          GUID_Bestimmer = NZ(Row("GUID_Bestimmer"), "").ToString
          Data = NZ(Row("Bestimmer"), "").ToString
          .GUID_Bestimmer = GetGUIDBeobachter(GUID_Bestimmer, Data)

          GUID_Herkunft = NZ(Row("GUID_Herkunft"), "").ToString
          Data = NZ(Row("Herkunft"), "").ToString
          ' May create a new Herkunft record if no matching GUID or name exists.
          .GUID_Herkunft = GetGUIDHerkunft(GUID_Herkunft, Data)

          GUID_Sammlung = NZ(Row("GUID_Sammlung"), "").ToString
          Data = NZ(Row("Sammlung"), "").ToString
          ' May create a new Sammlung record if no matching GUID or name exists.
          .GUID_Sammlung = GetGUIDSammlung(GUID_Sammlung, Data)

          GUID_GeprueftVon = NZ(Row("GUID_GeprueftVon"), "").ToString
          Data = NZ(Row("GeprueftVon"), "").ToString
          .GUID_GeprueftVon = GetGUIDBeobachter(GUID_GeprueftVon, Data)

          '--- Prüfparameter ---
          .Quelle = CStr(NZ(Row("Quelle"), ""))
          .Geprueft_Info = CStr(NZ(Row("Geprueft_Info"), ""))

          ' The raw value is copied only when IsDate accepts it; otherwise Datum_GeprueftAm keeps
          ' its default.
          If (IsDate(NZ(Row("Datum_GeprueftAm"), "")) = True) Then
            .Datum_GeprueftAm = Row("Datum_GeprueftAm")
          End If

          ' The row's remark is appended after the date-range note, so both survive in Bemerkung.
          If (NZ(Row("Bemerkung"), "").ToString.Trim <> "") Then
            If (sBeobachterAnzahl.Length > 0) Then sBeobachterAnzahl.Append(vbCrLf)
            sBeobachterAnzahl.Append(NZ(Row("Bemerkung"), "").ToString.Trim)
          End If
          .Bemerkung = sBeobachterAnzahl.ToString

        End With

        If (RowHasErrors = True) Then
          ImportStat.WorkStep(False, False)
          If (_Progress IsNot Nothing) Then
            _Progress.Value = ImportStat.NumDone
            System.Windows.Forms.Application.DoEvents()
          End If
          Continue For
        End If

        ' Existing records are loaded, overwritten from the values prepared above and stored at
        ' once, outside the batch.
        If (Exists = True) Then
          Beobachtung = New clsBeobachtung(Application, GUID_Beobachtung)
          With Beobachtung
            .Flag_LastImport = True

            .ID_Kategorie = eKategorie.Wirbellose

            If (ID_Art = 0) Then
              ' Mirrors the dummy-species handling of the insert path.
              .Add_DummyArt(eKategorie.Wirbellose, Art_Wissenschaftlich)
            Else
              .ID_Art = ID_Art
            End If

            .Datum = Funddatum1
            .Monat = Monat

            .Jahr = Jahr
            .ID_GenauigkeitDatum = ID_GenauigkeitDatum
            .Ortsbezeichnung = CStr(NZ(Row("Ortsbezeichnung"), ""))

            ' The location is set as a new Fundpunkt, with the tolerance ID converted to
            ' eToleranz.
            .SetNewFundpunkt(MultiImport_Beobachtung.xWGS84, MultiImport_Beobachtung.yWGS84, CType(MultiImport_Beobachtung.ID_Toleranz, eToleranz))

            .Hoehe = MultiImport_Beobachtung.Hoehe

            .AnzahlMin = MultiImport_Beobachtung.AnzahlMin
            .AnzahlMax = MultiImport_Beobachtung.AnzahlMax
            .ID_GenauigkeitAnzahl = MultiImport_Beobachtung.ID_GenauigkeitAnzahl

            .AnzahlMaennlich = MultiImport_Beobachtung.AnzahlMaennlich
            .AnzahlWeiblich = MultiImport_Beobachtung.AnzahlWeiblich

            .ID_Einheit = MultiImport_Beobachtung.ID_Einheit

            .ID_Nachweistyp = MultiImport_Beobachtung.ID_Nachweistyp
            .ID_Verhalten = MultiImport_Beobachtung.ID_Verhalten
            .ID_Qualitaet = MultiImport_Beobachtung.ID_Qualitaet
            .ID_Reproduktion = MultiImport_Beobachtung.ID_Reproduktion

            .GUID_Beobachter = MultiImport_Beobachtung.GUID_Beobachter
            .GUID_Bestimmer = MultiImport_Beobachtung.GUID_Bestimmer
            .GUID_Herkunft = MultiImport_Beobachtung.GUID_Herkunft
            .GUID_Sammlung = MultiImport_Beobachtung.GUID_Sammlung
            .GUID_GeprueftVon = MultiImport_Beobachtung.GUID_GeprueftVon

            '--- Prüfparameter ---
            .Quelle = MultiImport_Beobachtung.Quelle
            .Geprueft_Info = MultiImport_Beobachtung.Geprueft_Info
            .Datum_GeprueftAm = MultiImport_Beobachtung.Datum_GeprueftAm
            .Bemerkung = MultiImport_Beobachtung.Bemerkung
          End With

          '--- Beobachtung speichern ---
          If (Beobachtung.Store(True) = True) Then
            ' A successful store counts as imported; a failure is logged in ImportErrors.
            ImportStat.WorkStep(True, False)
            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
          Else
            ImportStat.WorkStep(False, False)
            AddImportError(GUID_Beobachtung, iLastRow,, "", "Die Beobachtung konnte nicht erzeugt werden.")

            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
          End If
        Else
          ' New records are queued in the batch and written when MultiImport flushes, at the
          ' latest by the Flush after the loop.
          If (MultiImport.Add_Beobachtung(MultiImport_Beobachtung) = True) Then
            ImportStat.WorkStep(True, False)
            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
          Else
            ImportStat.WorkStep(False, False)
            AddImportError(GUID_Beobachtung, iLastRow,, "", "Die Beobachtung konnte nicht erzeugt werden.")

            If (_Progress IsNot Nothing) Then
              _Progress.Value = ImportStat.NumDone
              System.Windows.Forms.Application.DoEvents()
            End If
          End If
        End If
      Next

      ' Writes any records still queued after the last row.
      MultiImport.Flush()
  End Sub

  ''' <summary>
  ''' Returns the Sammlung GUID to store, or "" when neither a valid GUID nor a name is given. It
  ''' checks the cache by GUID, then by upper-cased name; with a valid GUID it creates the record if
  ''' MemoryData has no value for that GUID and a name exists, or else follows GUID_Replace of a
  ''' record flagged deleted. Without a valid GUID it looks the name up in MemoryData, follows
  ''' GUID_Replace in the same way, and creates a new record as a last step. Each outcome is cached.
  ''' </summary>
  Private Function GetGUIDSammlung(ByVal GUID_Sammlung As String, ByVal Sammlung As String) As String
    Dim CheckSammlung As clsSammlung
    Dim avalue As String
    Dim sValue As String

    If (IsGUID(GUID_Sammlung) = False) AndAlso (Sammlung.Trim = "") Then Return ""

    GUID_Sammlung = GUID_Sammlung.FormatGUID_Std
    If (_Mapping_Sammlung_Founded.ContainsKey(GUID_Sammlung) = True) Then
      Return _Mapping_Sammlung_Founded(GUID_Sammlung)
    End If

    ' GUID keys and name keys share one dictionary, so a name is tried only after the GUID lookup
    ' misses.
    If (_Mapping_Sammlung_Founded.ContainsKey(Sammlung.Trim.ToUpper) = True) Then
      Return _Mapping_Sammlung_Founded(Sammlung.Trim.ToUpper)
    End If

    If (IsGUID(GUID_Sammlung) = True) Then
      avalue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Sammlung, GUID_Sammlung, eSprache.German)
      ' An empty value means the GUID is not known; the record is created under that GUID only
      ' when a name is given.
      If (avalue.Trim = "") Then
        If (Sammlung.Trim = "") Then
          Return ""
        End If

        CheckSammlung = New clsSammlung(Application)
        CheckSammlung.GUID_Sammlung = GUID_Sammlung
        CheckSammlung.GUID_Import = GUID_Import

        CheckSammlung.Sammlung = Sammlung.Trim
        CheckSammlung.Store(False)
        ' Cleared after storing, as ImportData does at the start of the run.
        Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Sammlung)

        _Mapping_Sammlung_Founded.Add(CheckSammlung.GUID_Sammlung.FormatGUID_Std, CheckSammlung.GUID_Sammlung.FormatGUID_Std)
        Return CheckSammlung.GUID_Sammlung.FormatGUID_Std
      End If

      ' A record flagged deleted may name a successor in GUID_Replace; a non-empty successor is
      ' returned and cached in place of the given GUID.
      sValue = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblSammlung", "Flag_Deleted=1 AND GUID_Sammlung=" & GUID_Sammlung.Trim.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sValue) = False) Then
        _Mapping_Sammlung_Founded.Add(GUID_Sammlung.FormatGUID_Std, sValue.FormatGUID_Std)
        Return sValue.FormatGUID_Std
      End If

      ' A known, undeleted GUID maps to itself.
      _Mapping_Sammlung_Founded.Add(GUID_Sammlung.FormatGUID_Std, GUID_Sammlung.FormatGUID_Std)
      Return GUID_Sammlung.FormatGUID_Std
    End If

    ' Without a usable GUID the name is looked up in MemoryData, and the found GUID also goes
    ' through the GUID_Replace check.
    avalue = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Sammlung, Sammlung.Trim)
    If (IsGUID(avalue) = True) Then
      sValue = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblSammlung", "Flag_Deleted=1 AND GUID_Sammlung=" & avalue.Trim.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sValue) = False) Then
        _Mapping_Sammlung_Founded.Add(Sammlung.Trim.ToUpper, sValue.FormatGUID_Std)
        Return sValue.FormatGUID_Std
      End If

      _Mapping_Sammlung_Founded.Add(Sammlung.Trim.ToUpper, avalue.FormatGUID_Std)
      Return avalue.Trim.FormatGUID_Std
    End If

    ' No match by GUID or name: a new Sammlung is created from the name, and its GUID is cached
    ' under the upper-cased name.
    CheckSammlung = New clsSammlung(Application, Sammlung, "")
    CheckSammlung.GUID_Import = GUID_Import

    If (CheckSammlung.Store(False) = True) Then Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Sammlung)
    _Mapping_Sammlung_Founded.Add(Sammlung.Trim.ToUpper, CheckSammlung.GUID_Sammlung.FormatGUID_Std)

    Return CheckSammlung.GUID_Sammlung.FormatGUID_Std
  End Function

  ''' <summary>
  ''' Same resolution as GetGUIDSammlung, applied to tblHerkunft and the Herkunft MemoryData: cache,
  ''' then the given GUID with create or GUID_Replace handling, then the name, then a new record.
  ''' </summary>
  Private Function GetGUIDHerkunft(ByVal GUID_Herkunft As String, ByVal Herkunft As String) As String
    Dim CheckHerkunft As clsHerkunft
    Dim avalue As String = ""
    Dim sValue As String = ""

    If (IsGUID(GUID_Herkunft) = False) AndAlso (Herkunft.Trim = "") Then Return ""
    GUID_Herkunft = GUID_Herkunft.FormatGUID_Std
    If (_Mapping_Herkunft_Founded.ContainsKey(GUID_Herkunft) = True) Then
      Return _Mapping_Herkunft_Founded(GUID_Herkunft)
    End If

    ' Name keys are trimmed and upper-cased, so "Abc " and "ABC" share one entry.
    If (_Mapping_Herkunft_Founded.ContainsKey(Herkunft.Trim.ToUpper) = True) Then
      Return _Mapping_Herkunft_Founded(Herkunft.Trim.ToUpper)
    End If

    If (IsGUID(GUID_Herkunft) = True) Then
      avalue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Herkunft, GUID_Herkunft, eSprache.German)
      If (avalue.Trim = "") Then
        If (Herkunft.Trim = "") Then
          Return ""
        End If

        CheckHerkunft = New clsHerkunft(Application)
        CheckHerkunft.GUID_Herkunft = GUID_Herkunft
        CheckHerkunft.Herkunft = Herkunft.Trim
        CheckHerkunft.GUID_Import = GUID_Import

        CheckHerkunft.Store(False)
        Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Herkunft)

        _Mapping_Herkunft_Founded.Add(CheckHerkunft.GUID_Herkunft.FormatGUID_Std, CheckHerkunft.GUID_Herkunft.FormatGUID_Std)

        Return CheckHerkunft.GUID_Herkunft.FormatGUID_Std
      End If

      ' A deleted origin that names a replacement is redirected to that replacement.
      sValue = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblHerkunft", "Flag_Deleted=1 AND GUID_Herkunft=" & GUID_Herkunft.Trim.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sValue) = False) Then
        _Mapping_Herkunft_Founded.Add(GUID_Herkunft.FormatGUID_Std, sValue.FormatGUID_Std)
        Return sValue.FormatGUID_Std
      End If

      _Mapping_Herkunft_Founded.Add(GUID_Herkunft.FormatGUID_Std, GUID_Herkunft.FormatGUID_Std)
      Return GUID_Herkunft.FormatGUID_Std
    End If

    avalue = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Herkunft, Herkunft.Trim)
    If (IsGUID(avalue) = True) Then
      sValue = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblHerkunft", "Flag_Deleted=1 AND GUID_Herkunft=" & avalue.Trim.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sValue) = False) Then
        _Mapping_Herkunft_Founded.Add(Herkunft.Trim.ToUpper, sValue.FormatGUID_Std)
        Return sValue.FormatGUID_Std
      End If

      _Mapping_Herkunft_Founded.Add(Herkunft.Trim.ToUpper, avalue.FormatGUID_Std)
      Return avalue.Trim.FormatGUID_Std
    End If

    ' A new origin is created from the name, and its GUID is cached under the upper-cased name.
    CheckHerkunft = New clsHerkunft(Application, Herkunft, "")
    CheckHerkunft.GUID_Import = GUID_Import

    If (CheckHerkunft.Store(False) = True) Then Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Herkunft)
    _Mapping_Herkunft_Founded.Add(Herkunft.Trim.ToUpper, CheckHerkunft.GUID_Herkunft.FormatGUID_Std)

    Return CheckHerkunft.GUID_Herkunft.FormatGUID_Std
  End Function

  ''' <summary>
  ''' Same resolution as GetGUIDSammlung for tblBeobachter, except that the name first passes
  ''' through OptimizeBeobachterName, so cache keys and new records use the optimised form.
  ''' </summary>
  Private Function GetGUIDBeobachter(ByVal GUID_Beobachter As String, ByVal Beobachter As String) As String
    Dim CheckBeobachter As clsBeobachter
    Dim avalue As String = ""
    Dim sValue As String = ""

    If (IsGUID(GUID_Beobachter) = False) AndAlso (Beobachter.Trim = "") Then Return ""

    GUID_Beobachter = GUID_Beobachter.FormatGUID_Std
    ' The name is optimised before the cache lookup, so both lookups and new records use the same
    ' form.
    Beobachter = Application.NetObjects.Functions.OptimizeBeobachterName(Beobachter.Trim)
    If (_Mapping_Beobachter_Founded.ContainsKey(GUID_Beobachter) = True) Then
      Return _Mapping_Beobachter_Founded(GUID_Beobachter)
    End If
    If (_Mapping_Beobachter_Founded.ContainsKey(Beobachter.Trim.ToUpper) = True) Then
      Return _Mapping_Beobachter_Founded(Beobachter.Trim.ToUpper)
    End If

    If (IsGUID(GUID_Beobachter) = True) Then
      avalue = Application.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.Beobachter, GUID_Beobachter, eSprache.German)
      If (avalue.Trim = "") Then
        If (Beobachter.Trim = "") Then
          Return ""
        End If

        CheckBeobachter = New clsBeobachter(Application)
        CheckBeobachter.GUID_Beobachter = GUID_Beobachter
        CheckBeobachter.Beobachter = Beobachter
        CheckBeobachter.GUID_Import = GUID_Import

        ' Store here takes two arguments, unlike Sammlung and Herkunft.
        CheckBeobachter.Store(False, False)
        Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)

        _Mapping_Beobachter_Founded.Add(GUID_Beobachter, GUID_Beobachter)
        Return GUID_Beobachter
      End If

      ' A deleted person that names a replacement is redirected, and the mapping is cached under
      ' the given GUID.
      sValue = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblBeobachter", "Flag_Deleted=1 AND GUID_Beobachter=" & GUID_Beobachter.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sValue) = False) Then
        _Mapping_Beobachter_Founded.Add(GUID_Beobachter, sValue.FormatGUID_Std)
        Return sValue.FormatGUID_Std
      End If

      _Mapping_Beobachter_Founded.Add(GUID_Beobachter, GUID_Beobachter)
      Return GUID_Beobachter
    End If

    '--- Mapping nicht vorhanden ---
    '--- Suche in tblMemoryData ---
    avalue = Application.NetObjects.MemoryData.GetGUID(clsMemoryData.eMemoryDataType.Beobachter, Beobachter.Trim)
    If (IsGUID(avalue) = True) Then
      sValue = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "GUID_Replace", "tblBeobachter", "Flag_Deleted=1 AND GUID_Beobachter=" & avalue.Trim.FormatGUID(Application.Database.OLEDBConnection, ",", True), cCommandTimeOut, Application.Database.OLEDBTransaction, True), "").ToString
      If (NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Empty(sValue) = False) Then
        _Mapping_Beobachter_Founded.Add(Beobachter.Trim.ToUpper, sValue.FormatGUID_Std)
        Return sValue.FormatGUID_Std
      End If

      _Mapping_Beobachter_Founded.Add(Beobachter.Trim.ToUpper, avalue.FormatGUID_Std)
      Return avalue.Trim.FormatGUID_Std
    End If
    '--- Suche in tblMemoryData ---
    '--- Mapping nicht vorhanden ---
    CheckBeobachter = New clsBeobachter(Application, Beobachter, "", "")
    CheckBeobachter.GUID_Import = GUID_Import

    If (CheckBeobachter.Store(False, False) = True) Then Application.NetObjects.MemoryData.ClearData(clsMemoryData.eMemoryDataType.Beobachter)
    _Mapping_Beobachter_Founded.Add(Beobachter.Trim.ToUpper, CheckBeobachter.GUID_Beobachter.FormatGUID_Std)
    Return CheckBeobachter.GUID_Beobachter.FormatGUID_Std
  End Function

#End Region

#Region " clsImport_REST_InSax - Events, Functions, Methods"

  ''' <summary>
  ''' Builds the log entry from the GUID, field caption, field value and message; the log holds the
  ''' failures of the last run.
  ''' </summary>
  Private Sub AddImportError(ByVal GUID_Daten As String, ByVal lDataRow As Integer, Optional ByVal sFieldCaption As String = "", Optional ByVal sFieldValue As String = "", Optional ByVal sErrorMsg As String = "")
    ImportErrors.Add(New clsLogItem(GUID_Daten, sFieldCaption, sFieldValue, sErrorMsg, 0, True))
  End Sub

  ''' <summary>
  ''' Answering Yes only sets flags: the row loop stops before the next row and the REST object is
  ''' told to cancel; answering No lets the import continue.
  ''' </summary>
  Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
    If (MessageBox.Show("Möchten Sie den Import wirklich abbrechen?", Application.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
      WorkState = eImportState.CancelQuestioned
      REST.CancelRequested = True
    End If
  End Sub

  ''' <summary>
  ''' Looks only at the snapshots taken when the run started, so records queued during this run are
  ''' not found here; repeats within the run are caught by _List_GUID_DatenImport.
  ''' </summary>
  Private Function ExistsBeobachtung(ByVal GUID_Daten As String) As Boolean
    If (_List_GUID_Daten.Contains(GUID_Daten.FormatGUID_Std)) Then Return True
    If (_List_GUID_Trash.Contains(GUID_Daten.FormatGUID_Std)) Then Return True
    Return False
  End Function

  ''' <summary>
  ''' Looks only at the snapshot of tblDeletedRecords taken when the run started.
  ''' </summary>
  Private Function IsDeletedBeobachtung(ByVal GUID_Daten As String) As Boolean
    If (_List_GUID_Deleted.Contains(GUID_Daten.FormatGUID_Std)) Then Return True
    Return False
  End Function

  ''' <summary>
  ''' WorkDone follows a run that finished, WorkCanceled follows a cancel; a single run raises only
  ''' one of them.
  ''' </summary>
  Public Event WorkDone()
  Public Event WorkCanceled()

  ''' <summary>
  ''' Raised around the blocking download so the host can show and hide a wait bar.
  ''' </summary>
  Public Event ShowWaitBar(InfoText As String)
  Public Event CloseWaitBar()

#End Region

End Class
