Imports System.Data.OleDb
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Assistents
Imports NORNERIO.MultiBaseCS.Tables


Partial Public Class MBCSService

  ' Anwendungstitel
  Private Const cAppTitle As String = "MBCS_Service"

  ' Timer-Interval: 3600000 ms (immer eine Stunde)
  ' Timer-Interval: 10000 ms (bis der Verbindungsaufbau zur DB funktioniert - danach immer eine Stunde)
  Private Const cInterval As Integer = 3600000

  Private Const cGISTableDurchgaenge As Integer = 0

  Private _IsInWork As Boolean = False
  Private _IsErrorLogCreated As Boolean = False
  Private _CancelRequested As Boolean = False
  Private _ServiceItem As clsMBCSServiceItem
  Private _WorkerItem As clsWorkerItem

  Private _ServicePhase As ePhase
  Private _ServicePhaseStatus As ePhaseStatus

  ' Logausgabe in die Log-Datei (MBCS_Service_JJMMTT.txt - Ausgabeverzeichnis C:\AK_Logs\MBCS_Service\)
  Private _LogToFile As Boolean = True
  ' in dieser Stringliste wird transportiert:
  '  - Error bzw. Write-Exception über Event Log
  '  - Protokolldaten / Messages lt. Registry a) MBCS_Service, b) alle
  Private _SB_Errors As New System.Text.StringBuilder()

  Private _Datenpflege As New List(Of String)
  Private _Datenpflege_Acc As New List(Of String)
  Private _Datenpflege_SQL As New List(Of String)
  Private _Datenpflege_Oracle As New List(Of String)

  Public Event AddLogItem As AddLogItemEventHandler

  Private WithEvents _ServiceItems As New clsMBCSServiceItems
  Private WithEvents _Timer As Timers.Timer = Nothing
  Private WithEvents _TimerStop As Timers.Timer = Nothing
  Private WithEvents _Cloud As clsCloudSync = Nothing
  Private WithEvents _RefSystemCoords As clsRefSystemCoords = Nothing
  Private WithEvents _DataMaintenance As clsDataMaintenance = Nothing
  Private WithEvents _DatenRegionen As clsDatenRegionen = Nothing
  Private WithEvents _DatenTransfer As clsDatenTransfer = Nothing
  Private WithEvents _TransponierteOrte As clsTransponierteOrte = Nothing
  Private WithEvents _Export_Werbeo As clsExport_REST_Werbeo = Nothing
  Private WithEvents _Import_Werbeo As clsImport_REST_Werbeo = Nothing
  Private WithEvents _Import As clsImport = Nothing
  Private WithEvents _Export As clsExport = Nothing

  Property Version_Major As Integer = 0
  Property Version_Minor As Integer = 0
  Property Version_Build As Integer = 0

  Public ReadOnly Property IsInWork As Boolean
      Get
          Return _IsInWork
      End Get
  End Property

  Public ReadOnly Property CancelRequested As Boolean
      Get
          Return _CancelRequested
      End Get
  End Property

  Public Sub CancelWork()
      ' The flag is set first. The cancel request is then passed only to the workers that
      ' currently exist. The cloud sync is stopped through IsStopped and the export through its
      ' WorkState rather than a CancelRequested flag.
      _CancelRequested = True

      If _DataMaintenance IsNot Nothing Then _DataMaintenance.CancelRequested = True
      If _Cloud IsNot Nothing Then _Cloud.IsStopped = True
      If _RefSystemCoords IsNot Nothing Then _RefSystemCoords.CancelRequested = True
      If _DatenRegionen IsNot Nothing Then _DatenRegionen.CancelRequested = True
      If _DatenTransfer IsNot Nothing Then _DatenTransfer.CancelRequested = True
      If _Export_Werbeo IsNot Nothing Then _Export_Werbeo.WorkState = clsEnums.eExportState.CancelQuestioned
  End Sub

  ''' <summary>
  ''' Bearbeitung starten (Console-Modus): Nur einmalig starten.
  ''' </summary>
  Public Sub StartWork()

      ' temp. Var
      Dim nCount As Integer = 0

      ' keine Ausgabe in die Log-Datei (MBCS_Service_JJMMTT.txt - Ausgabeverzeichnis C:\AK_Logs\MBCS_Service\)
      _LogToFile = False

      AddLog($"MBCS-Service Bearbeitung gestartet", True, False)

      AddLogSpaceLine()

      Try
          ' Listenstruktur gleich "Leeren", da sich Service-Daten (z.B. MultiBaseCS-Datenbank: XXX) geändert haben können in der XML-Datei
          ' Mit IsInWork vermeiden wir, dass wenn ein Timer-Intervall nicht ausreicht, um alle Service-Daten zu bearbeiten, nicht ein 2.Timer-Event gestartet wird.
          If _IsInWork Then Return

          _IsInWork = True

          ' Reset per run, so this pass starts with no error log created yet.
          _IsErrorLogCreated = False

          ' Reset per run, so a cancel from an earlier pass does not abort this one.
          _CancelRequested = False

          AddLog($"Service-Version: {Version_Major}.{Version_Minor}.{Version_Build}", True, False)
          AddLogSpaceLine()

          AddLog("Lösche alte Protokoll-Dateien (älter als 15 Tage)", True, False)

          ' Counts are logged only when DeleteOldLogFiles returns True. The Select chooses the
          ' singular or plural wording.
          If DeleteOldLogFiles(nCount) Then
              Select Case nCount
                  Case 0
                      AddLog("Keine alten Protokoll-Dateien gefunden", True, False)
                  Case 1
                      AddLog("Eine alte Protokoll-Datei gelöscht", True, False)
                  Case Else
                      AddLog($"{nCount.ToString} alte Protokoll-Dateien gelöscht", True, False)
              End Select
          End If

          AddLogSpaceLine()

          ' liefert die Liste aller Service-Daten (z.B. MultiBaseCS-Datenbank: XXX)
          ReadDataFromXML()

          Init_Datenpflege()

          AddLog($"MultiBaseCS Datenbanken: {_ServiceItems.ServiceItems.Count}", True, False)

          AddLogSpaceLine()

          DoWork()

          _IsInWork = False

      Catch ex As Exception
          AddLog($"Error: StartWork: {ex.Message}", True, True)
      End Try
  End Sub

  ''' <summary>
  ''' Einrichten / Starten des Timers
  ''' </summary>
  Public Sub StartService()

      Try

          ' In service mode the items log both their data and their errors.
          _ServiceItems.Log_LogData = True
          _ServiceItems.Log_LogErrors = True

          ' die Eintragungen dürfen aber erst ab nun protokoliert werden.
          _LogToFile = True

          AddLog($"MBCS-Service Dienst gestartet", True, False)

          _Timer = New Timers.Timer()

          With _Timer
              ' Short first interval: the first pass starts about 10 s after the service starts.
              ' The hourly interval is set only after that pass.
              .Interval = 10000
              .Enabled = True
              .Start()
          End With

          AddLog($"Timer gestartet (Timer-Interval: {_Timer.Interval})", True, False)
          ' The next run time is Now plus Interval / 1000 seconds, for example 10000 ms gives 10
          ' s and 3600000 ms gives 3600 s.
          AddLog($"Nächster Bearbeitungsdurchgang: {Microsoft.VisualBasic.DateAdd(Microsoft.VisualBasic.DateInterval.Second, (_Timer.Interval / 1000), Microsoft.VisualBasic.Now).ToString("dd.MM.yyyy HH:mm:ss")}", True, False)
          AddLogSpaceLine()

      Catch ex As Exception
          AddLog($"Error: OnStart: {ex.Message}", True, True)
      End Try
  End Sub

  ''' <summary>
  ''' Timer beendet
  ''' </summary>
  Public Sub StopService()

      _ServiceItem = Nothing

      AddLog($"MBCS-Service Dienst beendet", True, False)

  End Sub

  ''' <summary>
  ''' Vorbereitung zur Datenmanipulation.
  ''' Erstellen einer neuen Liste (clsMBCSserviceItems), als Schnittstelle zwischen XML-Datei und Service.
  ''' Originaldaten aus XML-Datei speichern (Zwecks Vergleich bei Programmende, ob ein Update der XML-Datei notwendig ist).
  ''' Hier wird festgelegt, dass ein beendeter Service kein Bearbeitungstimer auslöst, solange der Service aus irgendeinem Grund läuft.
  ''' </summary>
  Private Sub _Timer_Elapsed(sender As Object, e As Timers.ElapsedEventArgs) Handles _Timer.Elapsed

      ' temp. Variable
      Dim nCount As Integer = 0

      Try

          ' This guard together with _IsInWork = True below keeps a second Elapsed event from
          ' running while a pass is still in progress.
          If _IsInWork Then
              ' hier MUSS zuerst geprüft worden, ob vorher auch alle Datenbanken endlich bearbeitet worden sind
              Return
          End If

          _IsInWork = True

          ' Keine Fehlerprotokolldatei erzeugen.
          _IsErrorLogCreated = False

          AddLog($"Service-Version: {Version_Major}.{Version_Minor}.{Version_Build}", True, False)
          AddLog($"Timer ausgelöst", True, False)
          AddLogSpaceLine()

          AddLog("Lösche alte Protokoll-Dateien (älter als 15 Tage)", True, False)

          If DeleteOldLogFiles(nCount) Then
              Select Case nCount
                  Case 0
                      AddLog("Keine alten Protokoll-Dateien gefunden", True, False)
                  Case 1
                      AddLog("Eine alte Protokoll-Datei gelöscht", True, False)
                  Case Else
                      AddLog($"{nCount.ToString} alte Protokoll-Dateien gelöscht", True, False)
              End Select
          End If

          AddLogSpaceLine()

          ' hält Timer-Event an, um in der Zeit (während dieser Service läuft) keine weiteren Timer-Events zu verarbeiten.
          _Timer.Stop()
          _Timer.Enabled = False

          ' liefert die Liste aller Service-Daten (z.B. MultiBaseCS-Datenbank: XXX)
          ReadDataFromXML()

          Init_Datenpflege()

          AddLog($"MultiBaseCS Datenbanken: {_ServiceItems.ServiceItems.Count}", True, False)
          AddLogSpaceLine()

          DoWork()

          ' The first pass runs on the 10000 ms start interval. After the first DoWork
          ' completes, the interval is raised to cInterval (3600000 ms, one hour) and stays
          ' there for every later pass.
          If _Timer.Interval <> cInterval Then _Timer.Interval = cInterval

          _IsInWork = False

          ' startet wieder den Timer
          _Timer.Enabled = True
          _Timer.Start()

          AddLog($"Timer gestartet (Timer-Interval: {_Timer.Interval})", True, False)
          ' Here the interval is already the hourly one, so the logged time is about one hour
          ' from now.
          AddLog($"Nächster Bearbeitungsdurchgang: {Microsoft.VisualBasic.DateAdd(Microsoft.VisualBasic.DateInterval.Second, (_Timer.Interval / 1000), Microsoft.VisualBasic.Now).ToString("dd.MM.yyyy HH:mm:ss")}", True, False)
          AddLogSpaceLine()

      Catch ex As Exception

          AddLog($"Error: _Timer_Elapsed: {ex.Message}", True, True)

          If _Timer.Interval <> cInterval Then _Timer.Interval = cInterval

          _IsInWork = False

          ' startet wieder den Timer
          _Timer.Enabled = True
          _Timer.Start()
      End Try
  End Sub

End Class
