' Exports a set of observation records to a remote REST service in chunks and collects per-record
' problems in a log list. The caller assigns Properties (login data) and Observations, then calls
' StartExport to check the input and credentials and, if asked, open a progress dialog. It then
' calls DoExport, which reads each chunk from the database, maps the rows into REST observation
' objects, sends them and marks the sent GUIDs against GUID_Export. WorkState is shared with the
' progress dialog's cancel handler: DoExport sets it to InProgress, a confirmed cancel sets
' CancelQuestioned for DoExport to poll, and every exit path of DoExport restores NoWork.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables

Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.Forms
Imports NORNERIO.Standard.BaseClasses

Imports System.Text

Friend Class clsExport_REST_Naturgucker

   Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"

   ''' <summary>
   ''' GUIDs to export; DoExport reads them through Querys, each entry being pasted inside an SQL IN
   ''' (...) clause, so one entry is one chunk of records read and sent together.
   ''' </summary>
   Private _Observations As clsGUIDCollection = Nothing

   Private _App As clsApplication = Nothing
   Private _Properties As clsExport_REST_Naturgucker_Properties = Nothing

   Private _REST As clsREST_Naturgucker = Nothing
   Private _Mapping As clsMapping = Nothing

   ''' <summary>
   ''' Export run identifier passed to AddGUIDsDatenToExport when the sent records are marked.
   ''' </summary>
   Private _GUID_Export As String = ""

   ''' <summary>
   ''' Filled with skip reasons for rows that are not sent and with the errors returned by each
   ''' send; StartExport clears it, so it only holds the latest run.
   ''' </summary>
   Private _ExportErrors As New List(Of clsLogItem)
   '.................................................................................................
   Private _WorkState As clsEnums.eExportState = clsEnums.eExportState.NoWork

   ''' <summary>
   ''' NumToWork is the GUID count taken at StartExport and is also the progress bar maximum;
   ''' NumWorkDone adds up the counts returned by each send.
   ''' </summary>
   Private _NumToWork As Integer = 0
   Private _NumWorkDone As Integer = 0

   Public Event WorkDone()
   Public Event WorkCanceled()

   ''' <summary>
   ''' WithEvents so that the dialog's cancel button reaches _Progress_CancelClicked; it stays
   ''' Nothing when ShowProgress is False.
   ''' </summary>
   Private WithEvents _Progress As Forms.frmProgress

   Private _ShowProgress As Boolean = True

   '.................................................................................................
   '.................................................................................................
   Public ReadOnly Property ExportErrors As List(Of clsLogItem)
      Get
         Return _ExportErrors
      End Get
   End Property
   '.................................................................................................
   Private ReadOnly Property Mapping As clsMapping
      Get
         ' Created on first use so that it is built only after _App has been set by the
         ' constructor.
         If _Mapping Is Nothing Then
            _Mapping = New clsMapping(_App)
         End If
         Return _Mapping
      End Get
   End Property
   '.................................................................................................
   Private ReadOnly Property REST As clsREST_Naturgucker
      Get
         If _REST Is Nothing Then
            _REST = New clsREST_Naturgucker(_App)
         End If
         Return _REST
      End Get
   End Property
   '.................................................................................................
   Public Property GUID_Export As String
      Get
         Return _GUID_Export
      End Get
      Set(value As String)
         _GUID_Export = value.Trim
      End Set
   End Property
   '.................................................................................................
   Public Property Properties As clsExport_REST_Naturgucker_Properties
      Get
         Return _Properties
      End Get
      Set(value As clsExport_REST_Naturgucker_Properties)
         _Properties = value
      End Set
   End Property
   '.................................................................................................
   Public Property ShowProgress As Boolean
      Get
         Return _ShowProgress
      End Get
      Set(value As Boolean)
         _ShowProgress = value
      End Set
   End Property
   '.................................................................................................
   Public ReadOnly Property Application As clsApplication
      Get
         Return _App
      End Get
   End Property
   '.................................................................................................
   Public Property Observations As clsGUIDCollection
      Get
         Return _Observations
      End Get
      Set(value As clsGUIDCollection)
         _Observations = value
      End Set
   End Property
   '.................................................................................................
   Public Property WorkState As clsEnums.eExportState
      Get
         Return _WorkState
      End Get
      Set(value As clsEnums.eExportState)
         _WorkState = value
      End Set
   End Property
   '.................................................................................................
   Public ReadOnly Property NumToWork As Integer
      Get
         Return _NumToWork
      End Get
   End Property
   '.................................................................................................
   Public ReadOnly Property NumWorkDone As Integer
      Get
         Return _NumWorkDone
      End Get
   End Property
   '.................................................................................................
   Public Sub New(Application As clsApplication)
      _App = Application
      _Observations = New clsGUIDCollection(_App)
   End Sub
   '.................................................................................................
   Public Function StartExport() As Boolean
      Try
         ' A second start is refused while a run is active or a cancel is pending, because only
         ' DoExport and its exit paths reset the state to NoWork.
         If _WorkState <> clsEnums.eExportState.NoWork Then
            Return False
         End If

         _NumToWork = _Observations.Count
         _NumWorkDone = 0
         _ExportErrors.Clear()

         If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
         End If

         ' Properties must be assigned before this call; if it is Nothing the access throws, and
         ' the Catch block logs the error and returns False.
         If Properties.EMailAdresse.Trim() = "" Then
            MessageBox.Show("Es ist keine E-Mail-Adresse festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
         End If

         If Properties.PasswordMD5.Trim() = "" Then
            MessageBox.Show("Es ist kein Kennwort festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
         End If

         ' Credentials are checked against the service before any dialog opens, so a failed login
         ' leaves no progress window behind.
         If REST.CheckLoginData(Properties.EMailAdresse, Properties.PasswordMD5) = False Then
            MessageBox.Show("Es sind keine gültigen Zugangsdaten festgelegt.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
         End If

         If _ShowProgress = True Then
            _Progress = New Forms.frmProgress(False)
            With _Progress
               .AllowCancel = True
               .Title = _App.Version.AppTitle
               .MinValue = 0
               .MaxValue = NumToWork
               .Value = 0
               .Increment = 1
               .InfoText = "Daten werden exportiert... Bitte warten..."

               .Show(_App.System.MainWindow)
               .Refresh()
            End With

            ' Lets the freshly shown dialog paint before the caller goes on into DoExport.
            Windows.Forms.Application.DoEvents()
         End If

         Return True

      Catch ex As Exception
         _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_Naturgucker", "StartExport", 0, 0, "", False)
         Return False
      End Try
   End Function
   '.................................................................................................
   Private Function StopExport() As Boolean
      Try
         ' Can be called whether or not a dialog was shown; the field is reset so a later run
         ' starts without a stale dialog.
         If _Progress IsNot Nothing Then
            _Progress.CloseProgress()
         End If
         _Progress = Nothing
         Windows.Forms.Application.DoEvents()

         Return True
      Catch ex As Exception
         _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_Naturgucker", "StopExport", 0, 0, "", False)
         Return False
      End Try
   End Function
   '.................................................................................................
   Public Function DoExport() As Boolean
      Dim mytmpDataset As DataSet = Nothing
      Dim bolRetval As Boolean = True
      Dim mySQL As New StringBuilder

      Dim Cnt_Daten_Done As Integer = 0
      Dim Daten_CurrentPart As New List(Of String)


      Dim myMappingData As clsBeobachtungMappingData
      Dim REST_Beobachtungen As New List(Of clsREST_Naturgucker_Beobachtung)

      Dim Errors As List(Of clsLogItem) = Nothing

      Try
         ' DoExport does not check StartExport's result; it is meant to be called only after
         ' StartExport returned True.
         _WorkState = clsEnums.eExportState.InProgress

         REST_Beobachtungen = New List(Of clsREST_Naturgucker_Beobachtung)

         For Each tmpQuery As String In _Observations.Querys
            mySQL.Clear()
            mySQL.Append("SELECT * FROM tblDaten ")
            mySQL.Append("INNER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
            ' LEFT joins keep rows that have no species mapping or no extra data; for those rows
            ' ID_Art_SubSystem is null, which the check further down logs.
            mySQL.Append("LEFT OUTER JOIN tblArtenIDMapping ON tblDaten.ID_Art=tblArtenIDMapping.ID_Art AND tblArtenIDMapping.ID_SubSystem=6 ")
            mySQL.Append("LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")
            mySQL.Append("WHERE tblDaten.GUID_Daten IN (" & tmpQuery & ")")

            mytmpDataset = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, mySQL.ToString, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
            If mytmpDataset Is Nothing Then
               Continue For
            End If
            If mytmpDataset.Tables(0).Rows.Count = 0 Then
               Continue For
            End If

            For Each myRow As DataRow In mytmpDataset.Tables(0).Rows
               ' The bar steps once per row read, including rows later skipped, so it can reach
               ' NumToWork even when fewer records are sent.
               If _Progress Is Nothing = False Then
                  _Progress?.PerformStep()
               End If

               myMappingData = New clsBeobachtungMappingData
               With myMappingData
                  .ID_Art = CInt(NZ(myRow!ID_Art, 0))
                  .ID_Alter = CInt(NZ(myRow!ID_Alter, 0))
                  .ID_Einheit = CInt(NZ(myRow!ID_Einheit, 0))
                  .ID_Geschlecht = CInt(NZ(myRow!ID_Geschlecht, 0))
                  .ID_Nachweistyp = CInt(NZ(myRow!ID_Nachweistyp, 0))
                  .ID_Qualitaet = CInt(NZ(myRow!ID_Qualitaet, 0))
                  .ID_Reproduktion = CInt(NZ(myRow!ID_Reproduktion, 0))
                  .ID_Verhalten = CInt(NZ(myRow!ID_Verhalten, 0))

               End With

               ' Rows whose species is a placeholder, a negative record or not mapped are logged
               ' and skipped before being added to the send list or the GUID list, so they are
               ' neither sent nor marked.
               If myMappingData.ID_Art Is Nothing = False Then
                  If _App.NetObjects.Functions.IsDummyArt(myMappingData.ID_Art.Value) = True Then
                     _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(myRow!GUID_Daten, "").ToString), "", "", "Beobachtung ist eine nicht eingepflegte Art.", 0, True))
                     Continue For
                  End If
                  If _App.NetObjects.Functions.IsNegativNachweis(myMappingData.ID_Art.Value) = True Then
                     _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(myRow!GUID_Daten, "").ToString), "", "", "Beobachtung ist ein Negativnachweis.", 0, True))
                     Continue For
                  End If
                  If _App.NetObjects.Functions.IsNichtKartiert(myMappingData.ID_Art.Value) = True Then
                     _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(myRow!GUID_Daten, "").ToString), "", "", "Beobachtung ist eine nicht kartierte Art.", 0, True))
                     Continue For
                  End If
               End If

               Dim REST_Beobachtung As New clsREST_Naturgucker_Beobachtung()

               'Integer Geschlecht : 0 - unbekannt 1 -männlich / 2 - weiblich 
               REST_Beobachtung.figeschlecht = Mapping.Get_ID_InterfaceValue(852, myMappingData)

               'Integer Alter: 0 - unbekannt 1 - juvenil 2 - subadult 3 - adult 
               REST_Beobachtung.fialter = Mapping.Get_ID_InterfaceValue(851, myMappingData)

               'Integer Einheit 
               'Gruppenart(Spezies): 0 - Individuum 1 - Paar 2 weitere Mengen "nach Zählung" z.B.100,54,... 
               'Schwarm 3 - Schwärme "ca.dazu zählt auch ... " 4 - Wolke 5 - Trupp 6 - Population 

               '        Sonderdaten: 0 - Bruch 1 - Nest 2 - Revier 3 - unbestimmter Sonderdatenbereich 
               REST_Beobachtung.fiwas = Mapping.Get_ID_InterfaceValue(850, myMappingData)

               ' A row without a mapped species id is logged with the species display text and is
               ' not sent or marked.
               If NZ(myRow!ID_Art_SubSystem, 0) = 0 Then
                  _ExportErrors.Add(New clsLogItem(FormatGUID_Std(NZ(myRow!GUID_Daten, "").ToString), "", "", "Art-Mapping nicht vorhanden (" & _App.NetObjects.ArtData.ArtData(CInt(NZ(myRow!ID_Art, 0))).DisplayText & ").", 0, True))
               Else

                  REST_Beobachtung.fiart = CInt(NZ(myRow!ID_Art_SubSystem, 0))
                  REST_Beobachtung.GUID = NZ(myRow!GUID_Daten, "").ToString
                  REST_Beobachtung.anzahl = CInt(NZ(myRow!Anzahl_Min, 0))
                  REST_Beobachtung.bemerkung = CStr(NZ(myRow!Bemerkung, ""))

                  ' The date is set only when the value parses; otherwise datum keeps its default.
                  If IsDate(NZ(myRow!Datum, "")) = True Then
                     REST_Beobachtung.datum = CDate(NZ(myRow!Datum, ""))
                  End If

                  ' The text form has any dot replaced by a comma before CDbl_DE gets it, so
                  ' "52.5" is passed on as "52,5".
                  REST_Beobachtung.xWGS84 = CDbl_DE(NZ(myRow!xWGS84, 0).ToString.Replace(".", ","))
                  REST_Beobachtung.yWGS84 = CDbl_DE(NZ(myRow!yWGS84, 0).ToString.Replace(".", ","))

                  REST_Beobachtungen.Add(REST_Beobachtung)
                  Daten_CurrentPart.Add(NZ(myRow!GUID_Daten, "").ToString)

                  ' Cancel is polled only after a row has been added. Daten_CurrentPart holds
                  ' every GUID collected so far while REST_Beobachtungen holds only the unsent
                  ' rows of this chunk; with 250 GUIDs and 50 pending, the first 200 are marked.
                  If _WorkState = clsEnums.eExportState.CancelQuestioned Then
                     ' Marks the records of the chunks already sent.
                     _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, Daten_CurrentPart.GetRange(0, Daten_CurrentPart.Count - REST_Beobachtungen.Count), _GUID_Export)
                     StopExport()
                     _WorkState = clsEnums.eExportState.NoWork
                     RaiseEvent WorkCanceled()
                     Return True
                  End If

               End If
            Next

            'SendBeobachtungen

            Cnt_Daten_Done = REST.SetBeobachtungen(Properties.EMailAdresse, Properties.PasswordMD5, REST_Beobachtungen, Errors, _Progress)

            ' Each chunk is sent as soon as all of its rows are mapped.
            _NumWorkDone += Cnt_Daten_Done

            For Each tmpError As clsLogItem In Errors
               _ExportErrors.Add(tmpError)
            Next

            ' Emptying the list after each send keeps its Count equal to the unsent rows of the
            ' current chunk, which the GetRange in the row loop relies on.
            REST_Beobachtungen.Clear()

            ' A cancel after a send marks the records of the chunks already sent, then returns.
            If _WorkState = clsEnums.eExportState.CancelQuestioned Then
               _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, Daten_CurrentPart, _GUID_Export)
               StopExport()
               _WorkState = clsEnums.eExportState.NoWork
               RaiseEvent WorkCanceled()
               Return True
            End If

         Next

         DisposeDataset(mytmpDataset)

         ' Marks every GUID that was added to a send list during the run, in one call after the
         ' last chunk.
         _App.NetObjects.Functions.AddGUIDsDatenToExport(_App, Daten_CurrentPart, _GUID_Export)

         StopExport()
         _WorkState = clsEnums.eExportState.NoWork
         RaiseEvent WorkDone()

         Return bolRetval

      Catch ex As Exception
         ' On an exception no GUIDs are marked and neither WorkDone nor WorkCanceled is raised;
         ' the caller sees only the False result and the error log entry.
         _App.AddErrorLog(ex.Message, cRegistryName, "clsExport_REST_Naturgucker", "DoExport", 0, 0, "", False)

         StopExport()
         _WorkState = clsEnums.eExportState.NoWork

         Return False
      End Try

   End Function
   '.................................................................................................
   Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
      Try
         ' Only sets the flag and closes the dialog; DoExport acts on it at its next poll, after a
         ' row is added or after a chunk is sent.
         If MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            _WorkState = clsEnums.eExportState.CancelQuestioned
            _Progress.CloseProgress()
            Windows.Forms.Application.DoEvents()
         End If

      Catch ex As Exception

      End Try
   End Sub
   '.................................................................................................
End Class
