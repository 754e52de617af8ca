' Runs the service's work pass: DoWork takes every configured service item in turn, skips disabled
' items and night-only items outside their window (decided by Is_InWorkTime), connects each
' database, runs a fixed series of maintenance, export, import, transfer, raster and backup steps
' against it, then closes the connection. After all items it runs the common maintenance and, when
' configured, mails the errors collected in _SB_Errors with the current day's info log attached,
' whose path comes from Protokolle_FileName_Info. Both log-name properties use the same folder
' lookup: the public users folder first, then the common application data folder. Init_Datenpflege
' empties the query collections kept per database type.
Imports System.IO
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses

Partial Public Class MBCSService

#Region "private Members"

#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Builds the full path of today's info log. It creates the folder chain under the public users
    ''' folder as needed, or under the common application data folder when the public root does not
    ''' exist. The date is part of the name, so each calendar day gets a new file.
    ''' </summary>
    Private ReadOnly Property Protokolle_FileName_Info As String
        Get
            ' Starts empty, so the first lookup branch always runs; the second branch runs only if
            ' the first left the path empty.
            Dim protokollPfad As String = ""
            Dim protokollFilename As String = ""
            Try
                ' %PUBLIC% = C:\Users\Public
                If protokollPfad.Trim() = "" Then
                    ' Only an existing public root is used. If that root exists but a subfolder
                    ' still cannot be confirmed after creating it, the property returns an empty
                    ' string and does not fall back to the second root.
                    If Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString()) Then
                        ' C:\Users\Public vorhanden
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH") Then System.IO.Directory.CreateDirectory(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH")
                        ' Checking again after the create means a folder that is missing both
                        ' before and after gives an empty result; a CreateDirectory call that
                        ' throws also ends in the Catch with an empty result.
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH") Then Return ""
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service") Then Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service")
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service") Then Return ""
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle") Then Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle")
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle") Then Return ""
                        ' Stored without a trailing separator; the separator is added after both
                        ' branches.
                        protokollPfad = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle"
                    End If
                End If

                ' %PROGRAMDATA% = C:\ProgramData
                If protokollPfad.Trim() = "" Then
                    ' Reached only when the public root was missing, so the common application
                    ' data folder is the second and last candidate.
                    If Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)) Then
                        ' C:\ProgramData vorhanden
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH")
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then Return ""
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service") Then Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service")
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service") Then Return ""
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle") Then Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle")
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle") Then Return ""
                        protokollPfad = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle"
                    End If
                End If

                ' Makes sure exactly one separator comes before the file name. If neither root
                ' existed, the path is still empty here, so the result is a bare backslash
                ' followed by the dated file name.
                If Not protokollPfad.EndsWith("\") Then protokollPfad += "\"
                ' The yyyy-MM-dd format gives one file per calendar day, and listing the files by
                ' name sorts them by date.
                protokollFilename = protokollPfad & Format(Now, "yyyy-MM-dd") & "_MBCS-Service.log"
                Return protokollFilename
            Catch ex As Exception
                ' An empty string tells callers that no name could be determined; DoWork checks
                ' for it before attaching the file.
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same folder lookup as the info log property; only the _Error suffix of the file name
    ''' differs, so both logs of a day sit side by side in one folder.
    ''' </summary>
    Private ReadOnly Property Protokolle_FileName_Error As String
        Get
            Dim protokollPfad As String = ""
            Dim protokollFilename As String = ""
            Try
                ' %PUBLIC% = C:\Users\Public
                If protokollPfad.Trim() = "" Then
                    If Directory.Exists(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString()) Then
                        ' C:\Users\Public vorhanden
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH") Then System.IO.Directory.CreateDirectory(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH")
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH") Then Return ""
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service") Then Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service")
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service") Then Return ""
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle") Then Directory.CreateDirectory(Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle")
                        If Not Directory.Exists(System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle") Then Return ""
                        protokollPfad = System.Environment.ExpandEnvironmentVariables("%PUBLIC%").ToString() & "\melrevik GmbH\MBCS_Service\Protokolle"
                    End If
                End If

                ' %PROGRAMDATA% = C:\ProgramData
                If protokollPfad.Trim() = "" Then
                    If Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)) Then
                        ' C:\ProgramData vorhanden
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH")
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH") Then Return ""
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service") Then Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service")
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service") Then Return ""
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle") Then Directory.CreateDirectory(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle")
                        If Not Directory.Exists(System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle") Then Return ""
                        protokollPfad = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData) & "\melrevik GmbH\MBCS_Service\Protokolle"
                    End If
                End If

                If Not protokollPfad.EndsWith("\") Then protokollPfad += "\"
                ' Same daily naming as the info log, with the _Error suffix before the extension.
                protokollFilename = protokollPfad & Format(Now, "yyyy-MM-dd") & "_MBCS-Service_Error.log"
                Return protokollFilename
            Catch ex As Exception
                ' Any exception during folder creation yields an empty name instead of propagating
                ' to the caller.
                Return ""
            End Try
        End Get
    End Property

#End Region


#Region "Private Functions"

    ''' <summary>
    ''' Decides whether the current time lies inside a night window given as hour:minute strings.
    ''' Each hour and minute part is checked on its own, and an unparsable or out-of-range part
    ''' keeps its default, so "23" alone means 23:00 and an empty end means 06:00.
    ''' </summary>
    Private Function Is_InWorkTime(TimeStart As String, TimeEnde As String) As Boolean
        Dim DateTimeStart As DateTime
        Dim DateTimeEnd As DateTime
        ' Defaults give a window from 21:00 to 06:00 when the configured strings provide nothing
        ' usable.
        Dim tmp_Hour_Start As Integer = 21
        Dim tmp_Minute_Start As Integer = 0
        Dim tmp_Hour_End As Integer = 6
        Dim tmp_Minute_End As Integer = 0

        Try
            ' Start-Zeit analysieren
            Dim time_start = TimeStart.Split((":").ToCharArray())
            ' The hour must be numeric and from 0 to 23, otherwise the default hour stays; for
            ' example "25:30" keeps hour 21 but takes minute 30.
            If time_start.Length > 0 AndAlso clsGlobalFunctions.IsNumber(time_start(0)) Then
                If CInt(time_start(0)) >= 0 And CInt(time_start(0)) < 24 Then
                    ' Stunden überschreiben
                    tmp_Hour_Start = CInt(time_start(0))
                End If
            End If
            ' A minute is taken only when a second part exists after the colon and lies from 0 to
            ' 59; "22" without a colon keeps minute 0.
            If time_start.Length > 1 AndAlso clsGlobalFunctions.IsNumber(time_start(1)) Then
                If CInt(time_start(1)) >= 0 And CInt(time_start(1)) < 60 Then
                    ' Minute überschreiben
                    tmp_Minute_Start = CInt(time_start(1))
                End If
            End If

            ' Ende-Zeit analysieren
            Dim time_end = TimeEnde.Split((":").ToCharArray())
            ' The end time follows the same rules as the start time, with a default hour of 6 and
            ' minute 0.
            If time_end.Length > 0 AndAlso clsGlobalFunctions.IsNumber(time_end(0)) Then
                If CInt(time_end(0)) >= 0 And CInt(time_end(0)) < 24 Then
                    ' Stunden überschreiben
                    tmp_Hour_End = CInt(time_end(0))
                End If
            End If
            If time_end.Length > 1 AndAlso clsGlobalFunctions.IsNumber(time_end(1)) Then
                If CInt(time_end(1)) >= 0 And CInt(time_end(1)) < 60 Then
                    ' Minute überschreiben
                    tmp_Minute_End = CInt(time_end(1))
                End If
            End If

            ' Datum Ermitteln
            If Now.Hour > 12 Then
                ' Nachmittags bzw. abends: die geplante Nacht beginnt heute
                ' Start-Zeit
                If tmp_Hour_Start > 12 Then
                    ' Am selben Abend
                    DateTimeStart = New Date(Now.Year, Now.Month, Now.Day, tmp_Hour_Start, tmp_Minute_Start, 0)
                Else
                    ' Am Folge-Morgen
                    DateTimeStart = Now.Date.AddDays(1).AddHours(tmp_Hour_Start).AddMinutes(tmp_Minute_Start)
                End If
                ' Ende-Zeit
                If tmp_Hour_End > 12 Then
                    ' Am selben Abend
                    DateTimeEnd = New Date(Now.Year, Now.Month, Now.Day, tmp_Hour_End, tmp_Minute_End, 0)
                Else
                    ' Am Folge-Morgen
                    DateTimeEnd = Now.Date.AddDays(1).AddHours(tmp_Hour_End).AddMinutes(tmp_Minute_End)
                End If
            Else
                ' Nachts bzw. vormittags bis 12 Uhr: die geplante Nacht hat am Vortag begonnen
                ' Start-Zeit
                If tmp_Hour_Start > 12 Then
                    ' Am Vortag-Abend
                    DateTimeStart = Now.Date.AddDays(-1).AddHours(tmp_Hour_Start).AddMinutes(tmp_Minute_Start)
                Else
                    ' Am selben Morgen
                    DateTimeStart = New Date(Now.Year, Now.Month, Now.Day, tmp_Hour_Start, tmp_Minute_Start, 0)
                End If
                ' Ende-Zeit
                If tmp_Hour_End > 12 Then
                    ' Am Vortag-Abend
                    DateTimeEnd = Now.Date.AddDays(-1).AddHours(tmp_Hour_End).AddMinutes(tmp_Minute_End)
                Else
                    ' Am selben Morgen
                    DateTimeEnd = New Date(Now.Year, Now.Month, Now.Day, tmp_Hour_End, tmp_Minute_End, 0)
                End If
            End If

            ' Prüfen ob Startzeit der Geplanten Nacht schon erreicht ist
            If Now.Ticks < DateTimeStart.Ticks Then Return False
            ' Prüfen ob Endzeit der Geplanten Nacht schon überschritten ist
            If Now.Ticks > DateTimeEnd.Ticks Then Return False

            ' Reached only when now lies between the anchored start and end, both bounds included.
            ' Hours above 12 count as evening and hours 0 to 12 as morning. After noon, evening
            ' times fall on today and morning times on tomorrow; before noon, evening times fall
            ' on yesterday and morning times on today. With 21:00-06:00, at 22:30 the window runs
            ' from today 21:00 to tomorrow 06:00, so True; at 07:00 it ran from yesterday 21:00 to
            ' today 06:00, so False.
            Return True
        Catch ex As Exception
            AddLog("Error: Is_InWorkTime: " & ex.Message, True, True)
            ' On any exception the item counts as inside its window, so its work goes ahead
            ' instead of being deferred.
            Return True
        End Try
    End Function

#End Region


#Region "Steuerung"

    ''' <summary>
    ''' Processes all service items in list order, then runs the common maintenance and the optional
    ''' error mail. An exception that escapes any step ends the whole pass in the outer Catch. The
    ''' remaining items, the connection close, the timer stop and the mail are then all skipped.
    ''' </summary>
    Private Sub DoWork()
        Dim errorMessage As String = ""
        Dim Protokolle_FileName As String = ""
        Dim Protokolle_FileArray As Byte() = Nothing

        Try

            ' Clearing first means the mail at the end reports only errors from this pass.
            _SB_Errors.Clear()

            ' Arbeitsliste durchlaufen
            For Each _ServiceItem In _ServiceItems.ServiceItems

                ' Cancellation is checked only between items, so an item that has already started
                ' runs all its steps.
                If _CancelRequested Then
                    AddLog("Bearbeitung abgebrochen", True)
                    AddLogSpaceLine()
                    Exit For
                End If

                ' Disabled items are logged and skipped before any connection or timer is created
                ' for them.
                If _ServiceItem.DoWork = False Then
                    ' Datenbank wird nicht bearbeitet
                    AddLog("Bearbeitung nicht aktiviert: " & _ServiceItem.DisplayText, True)
                    AddLogSpaceLine()
                    Continue For
                End If

                ' Nachtdienst prüfen
                If _ServiceItem.DoWork_AtNight = True Then
                    ' Night-only items outside their window are only logged as deferred, with the
                    ' configured times as given, and no error is recorded for them.
                    If Is_InWorkTime(_ServiceItem.DoWork_StartTime, _ServiceItem.DoWork_EndTime) = False Then
                        AddLog("Bearbeitung zurückgestellt (" & _ServiceItem.DoWork_StartTime & " Uhr - " & _ServiceItem.DoWork_EndTime & " Uhr): " & _ServiceItem.DisplayText, True)
                        AddLogSpaceLine()
                        Continue For
                    End If
                End If

                ' Datenbank wird bearbeitet
                AddLog("Bearbeitung gestartet: " & _ServiceItem.DisplayText, True)

                ' Without an Application object none of the later steps can run, so the item is
                ' skipped and logged both as information and as an error.
                If _ServiceItem.Application Is Nothing Then
                    AddLog("DoWork: Das Applikationsobjekt konnte nicht initialisiert werden: " & _ServiceItem.DisplayText, True)
                    AddLog("Error: DoWork: Das Applikationsobjekt konnte nicht initialisiert werden: " & _ServiceItem.DisplayText, True, True)
                    AddLogSpaceLine()
                    Continue For
                End If

                ' MBCS-Service-Version übernehmen
                _ServiceItem.Application.Proxy.SetProxy(_ServiceItems.ProxyProperties)
                _ServiceItem.Application.Version.Version_Major = Version_Major
                _ServiceItem.Application.Version.Version_Minor = Version_Minor
                _ServiceItem.Application.Version.Version_Build = Version_Build

                ' Timeout
                _ServiceItem.Application.Database.CommandTimeOut = _ServiceItem.DataBase_Timeout
                ' The configured timeout gets a floor of 180: a setting of 60 becomes 180, while
                ' 600 stays 600.
                If _ServiceItem.Application.Database.CommandTimeOut < 180 Then _ServiceItem.Application.Database.CommandTimeOut = 180

                '###############################################################################################################################
                ' Datenbankverbindung herstellen
                errorMessage = ""
                ' ConnectDataBase reports failure through its return value and fills errorMessage.
                ' The message is reset just before the call, so text from an earlier item is not
                ' carried over.
                If _ServiceItem.ConnectDataBase(errorMessage) = False Then
                    AddLog("DoWork: Es konnte keine Verbindung zur Datenbank hergestellt werden: " & _ServiceItem.DisplayText, True)
                    AddLog("DoWork: " & errorMessage, True)
                    AddLog("DoWork: Prüfen Sie, ob das Dienst-Benutzerkonto ausreichende Rechte auf der Datenbank besitzt.", True)
                    AddLog("Error: DoWork: Es konnte keine Verbindung zur Datenbank hergestellt werden: " & _ServiceItem.DisplayText, True, True)
                    AddLog("Error: DoWork: " & errorMessage, True, True)
                    AddLog("Error: DoWork: Prüfen Sie, ob das Dienst-Benutzerkonto ausreichende Rechte auf der Datenbank besitzt.", True, True)
                    AddLogSpaceLine()
                    Continue For
                End If
                ' A True result alone is not enough; the OLE DB connection object must also exist,
                ' otherwise the item is skipped.
                If _ServiceItem.Application.Database.OLEDBConnection Is Nothing Then
                    AddLog("DoWork: Es konnte keine Verbindung zur Datenbank hergestellt werden: " & _ServiceItem.DisplayText, True)
                    AddLog("Error: DoWork: Es konnte keine Verbindung zur Datenbank hergestellt werden: " & _ServiceItem.DisplayText, True, True)
                    AddLogSpaceLine()
                    Continue For
                End If

                ' These lines log the database, the application version just set, and both table
                ' versions before any step changes the data.
                AddLog("Datenbank: " & _ServiceItem.DisplayText, True)
                AddLog("Anwendungsversion: " & _ServiceItem.Application.Version.Version_Major & "." & _ServiceItem.Application.Version.Version_Minor & "." & _ServiceItem.Application.Version.Version_Build, True)
                AddLog("Tabellenversion der Datenbank: " & _ServiceItem.Application.Database.DataBaseTableVersion, True)
                AddLog("Interne Tabellenversion von MultiBaseCS: " & _ServiceItem.Application.Database.Version.ApplicationTableVersion, True)

                ' Timeoutprüfung initialisieren
                _TimerStop = New System.Timers.Timer
                ' A new timer is created for each connected item and started before the step
                ' series. It is stopped only after the steps complete normally.
                With _TimerStop
                    .Interval = 10000
                    .Interval = 1000
                    .Enabled = True
                    .Start()
                End With

                ' Prüfen ob Tabellen-Versionen bei der DB-Version stimmen
                DoWork_CheckTableVersion(_ServiceItem)

                ' Prüfen auf neue Einträge in serverseitig verwalteten Tabellen
                DoWork_CheckRefLists(_ServiceItem)

                ' Datenpflege ausführen
                DoWork_Datenpflege(_ServiceItem, True, True, True, True)

                ' Verschiedene Auswertungen aus dem Bestand
                DoWork_WorkItems(_ServiceItem)

                ' Cloud-Dienst
                DoWork_Cloud(_ServiceItem)

                ' Datenzusammenstellung und Versand für werbeo
                DoWork_Werbeo_Export(_ServiceItem)

                ' Datenimport für werbeo
                DoWork_Werbeo_Import(_ServiceItem)

                ' Lokalität anreichern mit Geofeatures
                DoWork_Geofeatures(_ServiceItem)

                ' Datenzusammenstellung Regionen
                DoWork_DatenRegionen(_ServiceItem)

                ' Transfer
                DoWork_DatenTransfer(_ServiceItem)

                ' Transfer mit Transpose
                DoWork_DatenTransferTransponiert(_ServiceItem)

                ' Benutzerdefinierte Routinen
                DoWork_UserSQL(_ServiceItem)

                ' Rasterkarten aktualisieren
                DoWork_UpdateRaster(_ServiceItem)

                ' Backup löschen und neuanlegen
                DoWork_Backup(_ServiceItem)

                ' Datenpflege ausführen alle, aber ohne Konfiguration neu zu lesen
                DoWork_Datenpflege(_ServiceItem, False, False, False, False)

                '###############################################################################################################################
                ' Datenbankverbindung schliessen
                If _ServiceItem.Application.Database.OLEDBConnection Is Nothing = False Then
                    ' Reached only after every step returned. The second maintenance call just
                    ' before this point passes False for all four flags and so depends on what the
                    ' first call, with all flags True, loaded for this item.
                    _ServiceItem.Application.Database.CloseConnection()
                    ' The connection is closed first and disposed afterwards, so the next item
                    ' starts with a connection of its own.
                    _ServiceItem.Application.Database.DisposeConnection()
                End If

                ' The timer is stopped after the connection is released, so it covers the steps
                ' and the closing of the connection.
                With _TimerStop
                    .Stop()
                    .Enabled = False
                End With

                AddLog("Bearbeitung beendet für Datenbank: " & _ServiceItem.DisplayText, True)

                AddLogSpaceLine()
            Next

            ' Datenpflege Common
            DoWork_Datenpflege_Common(_ServiceItems)

            '###############################################################################################################################
            ' Versenden des Fehlerprotokolls
            If _ServiceItems.Error_SendMail = True AndAlso _SB_Errors.Length > 0 Then
                ' _IsErrorLogCreated is an additional condition. When it is False, _SB_Errors is
                ' not cleared here and is only emptied at the start of the next pass.
                If _IsErrorLogCreated = True Then
                    AddLog("Versenden des Fehlerprotokolls", True)
                    ' When no recipient is configured, the attempt is still logged, nothing is
                    ' sent, and the error buffer is cleared afterwards.
                    If _ServiceItems.Error_SendMail_EMail.Trim() = "" Then
                        AddLog("Empfänger: Keine Empfänger E-Mail-Adresse festgelegt", True)
                    Else
                        AddLog("Empfänger: " & _ServiceItems.Error_SendMail_EMail.Trim(), True)
                        Dim _MailContent As StringBuilder = New StringBuilder
                        Dim _EMailList As List(Of String) = New List(Of String)
                        Dim _AttachmentFileArray As List(Of Byte()) = New List(Of Byte())
                        Dim _AttachmentFilename As List(Of String) = New List(Of String)

                        ' The body is HTML: paragraphs and line breaks frame the service version,
                        ' the optional sender note, machine and operating system data, and the
                        ' collected error text.
                        _MailContent.Append("<p>Bei der Bearbeitung durch den MultiBaseCS Service sind Fehler aufgetreten.</p>")
                        _MailContent.Append("<p>Dienst-Version: " & Version_Major & "." & Version_Minor & "." & Version_Build & "</p>")
                        If _ServiceItems.Error_SendMail_Sender.Trim() <> "" Then
                            _MailContent.Append("<p>Absender-Info: " & _ServiceItems.Error_SendMail_Sender.Trim() & "</p>")
                        End If

                        ' Systeminformation
                        _MailContent.Append("<p>Rechnername: " & System.Environment.MachineName & "<br/>")
                        _MailContent.Append("Benutzername: " & System.Environment.UserName & "<br/>")
                        _MailContent.Append("Betriebssystem: " & System.Environment.OSVersion.VersionString & "<br/>")
                        _MailContent.Append("64-Bit Betriebssystem: " & System.Environment.Is64BitOperatingSystem & "<br/>")
                        _MailContent.Append("Prozessoren: " & System.Environment.ProcessorCount & "<br/>")
                        ' Both memory values are raw byte counts as returned by My.Computer.Info.
                        _MailContent.Append("Arbeitsspeicher: " & My.Computer.Info.TotalPhysicalMemory & "<br/>")
                        _MailContent.Append("Arbeitsspeicher (verfügbar): " & My.Computer.Info.AvailablePhysicalMemory & "</p>")

                        ' Fehlerprotokoll
                        _MailContent.Append("<p>" & _SB_Errors.ToString() & "</p>")

                        ' Info-Protokolldatei ermitteln
                        Protokolle_FileName = Protokolle_FileName_Info

                        ' Info-Dateianhang aufnehmen
                        Protokolle_FileArray = Nothing
                        ' Today's info log is attached only when a name was resolved and the file
                        ' exists. A name and content pair is added only when the array is not
                        ' Nothing after FileToArray, which keeps both attachment lists aligned by
                        ' index.
                        If Protokolle_FileName.Trim() <> "" Then
                            If File.Exists(Protokolle_FileName) Then
                                Dim tmp_FileFunctions As New clsFileFunctions
                                tmp_FileFunctions.FileToArray(Protokolle_FileName, Protokolle_FileArray)
                            End If
                        End If
                        If Protokolle_FileArray IsNot Nothing Then
                            _AttachmentFilename.Add(Path.GetFileName(Protokolle_FileName))
                            _AttachmentFileArray.Add(Protokolle_FileArray)
                        End If

                        ' Empfänger
                        If _ServiceItems.Error_SendMail_EMail.Contains(",") OrElse _ServiceItems.Error_SendMail_EMail.Contains(";") Then
                            ' Commas are turned into semicolons before splitting, so both
                            ' separators work in one setting; "first; ,second" gives two
                            ' recipients because blank parts are dropped.
                            Dim _Mail_Empfaenger() As String = _ServiceItems.Error_SendMail_EMail.Replace(",", ";").Split(";"c)
                            For Each empfaenger In _Mail_Empfaenger
                                If empfaenger.Trim() = "" Then
                                    Continue For
                                Else
                                    _EMailList.Add(empfaenger.Trim())
                                End If
                            Next
                        Else
                            ' A setting without separators is used as one recipient after
                            ' trimming.
                            _EMailList.Add(_ServiceItems.Error_SendMail_EMail.Trim())
                        End If


                        ' The mail is sent through the Application of the last item in the
                        ' list that has an Application object; that object sends the mail for
                        ' the whole run.
                        Dim _MailItem = _ServiceItem
                        For Each tmp_MailItem In _ServiceItems.ServiceItems
                            If tmp_MailItem IsNot Nothing AndAlso tmp_MailItem.Application IsNot Nothing Then _MailItem = tmp_MailItem
                        Next
                        ' If no item has an Application, the send is skipped and the failure
                        ' message is logged. The call passes two empty string lists along with a
                        ' fixed sender, display name and subject.
                        If _MailItem IsNot Nothing AndAlso _MailItem.Application IsNot Nothing AndAlso _MailItem.Application.SendMailExtended("vertrieb@absender.example", "MultiBaseCS Service", _EMailList, New List(Of String), New List(Of String), "Fehlerprotokoll MultiBaseCS-Service", _MailContent.ToString(), _AttachmentFilename, _AttachmentFileArray) = True Then
                            AddLog("E-Mail wurde versendet", True)
                        Else
                            AddLog("E-Mail konnte nicht versendet werden", True)
                        End If

                        AddLogSpaceLine()
                    End If
                    ' The buffer is cleared whether or not the mail was sent, so a failed send is
                    ' not repeated with the same errors.
                    _SB_Errors.Clear()
                End If
            End If

        Catch ex As Exception
            ' The inner exception's message is appended when present, because wrapped exceptions
            ' often carry the actual cause there.
            If ex.InnerException Is Nothing = False Then
                AddLog("Error: DoWork: " & ex.Message & ", InnerException: " & ex.InnerException.Message, True, True)
            Else
                AddLog("Error: DoWork: " & ex.Message, True, True)
            End If
        End Try
    End Sub


#End Region

#Region "Datenpflege"
    ' Property für Sql-Queries aufgeteilt nach Datenbanktyp

    Private Sub Init_Datenpflege()
        ' Empties the four query collections so they can be filled again; each is cleared only if
        ' it exists, so a collection that was never created stays Nothing.
        Try
            If _Datenpflege IsNot Nothing Then _Datenpflege.Clear()
            If _Datenpflege_Acc IsNot Nothing Then _Datenpflege_Acc.Clear()
            If _Datenpflege_Oracle IsNot Nothing Then _Datenpflege_Oracle.Clear()
            If _Datenpflege_SQL IsNot Nothing Then _Datenpflege_SQL.Clear()
        Catch ex As Exception
            ' A failure while clearing is logged as an error and not rethrown, so the caller
            ' continues.
            AddLog("Error: Init_Datenpflege: " & ex.Message, True, True)
        End Try
    End Sub

#End Region

End Class
