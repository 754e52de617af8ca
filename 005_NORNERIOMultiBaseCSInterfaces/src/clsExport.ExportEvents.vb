' Reacts to the completion and cancellation events raised by the individual export objects, which
' are held in WithEvents fields. Both handlers record the end time and log the elapsed seconds
' under a category from LogAction. Both then show a result message that depends on the export
' type. On completion the _Export record is also committed and stored. The handlers rely on shared
' state (_Type, _Time_Start, _Time_Ende, _Export, _IsTestlauf) being set before an export starts.
' ExportLogs and ExportStatDetails_Dataset turn the collected error or log items into a list or a
' DataSet for display.
Imports NORNERIO.Standard.RessourcenFiles.My.Resources
Imports Microsoft.Samples

Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.MultiBaseCS.Assistents.clsAssistents_Connect
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums


Partial Public Class clsExport

    ' Die Klasse für dem Export


    ' Die Klassen für die Exports zu verschiedenen Zielen
    Private WithEvents _Export_REST_Batlas As clsExport_REST_Batlas

    ''' <summary>
    ''' Because these fields are declared WithEvents, the Handles clauses below attach automatically
    ''' to whatever instance is assigned to them. Assigning Nothing detaches the handlers, and
    ''' assigning a new instance re-attaches them without any AddHandler call.
    ''' </summary>
    Private WithEvents _Export_BFN_Monitoring_Shape As clsExport_BFN_Monitoring_Shape
    Private WithEvents _Export_FFH_Excel As clsExport_FFH_Excel
    Private WithEvents _Export_DarwinCore As clsExport_DarwinCore
    Private WithEvents _Export_FFH_PDF As clsExport_FFH_PDF


    ' Event für das Anzeigen einer Progress/WaitBar


#Region "Events der Ex-/Importklassen"

    ' Eventbehandlung um das Ereignis, wenn der Export abgeschlossen ist
    Private Sub _Export_WorkDone() Handles _
                _Export_BFN_Monitoring_Arten.WorkDone, _
                _Export_BFN_Monitoring_Arten_Bulk.WorkDone, _
                _Export_BFN_Monitoring_Arten_Verbreitung.WorkDone, _
                _Export_BFN_Monitoring_LRT.WorkDone, _
                _Export_BFN_Monitoring_LRT_Bulk.WorkDone, _
                _Export_BFN_Monitoring_Shape.WorkDone, _
                _Export_BirdBase.WorkDone, _
                _Export_DarwinCore.WorkDone, _
                _Export_Excel_Beobachtungen.WorkDone, _
                _Export_FFH_Excel.WorkDone, _
                _Export_FFH_PDF.WorkDone, _
                _Export_FloraMV.WorkDone, _
                _Export_FlorWin.WorkDone, _
                _Export_Insectis.WorkDone, _
                _Export_Mark_BatBase.WorkDone, _
                _Export_MBCS_MultiBaseCS.WorkDone, _
                _Export_MBFiles.WorkDone, _
                _Export_MDB_BatBase.WorkDone, _
                _Export_REST_Batlas.WorkDone, _
                _Export_REST_Coleoweb.WorkDone, _
                _Export_REST_InSax.WorkDone, _
                _Export_REST_Naturgucker.WorkDone, _
                _Export_REST_Ornitho.WorkDone, _
                _Export_REST_Werbeo.WorkDone, _
                _Export_Shape_BatBase.WorkDone, _
                _Export_Shape_Beobachtungen.WorkDone, _
                _Export_Shape_Orte.WorkDone, _
                _Export_Shape_Orte_Transponiert.WorkDone, _
                _Export_Shape_Raster.WorkDone, _
                _Export_Shape_Verbreitungsgebiet.WorkDone, _
                _Export_Table.WorkDone, _
                _Export_Cloud.WorkDone, _
                _Export_XML_Beobachtungen.WorkDone, _
                _Export_XML_Habides_Plus.WorkDone, _
                _Export_CSV_BatBase.WorkDone, _
                _Export_CSV_KBS.WorkDone, _
                _Export_CSV_Wolf.WorkDone, _
                _Export_MDB_Bundeslandvorkommen.WorkDone

        ' Antwort keeps the Integer default 0 whenever the task dialog further down is not shown,
        ' and the clipboard checks compare against that value.
        Dim Antwort As Integer
        Dim Sekunden As Integer

        ' Endzeit vermerken
        _Time_Ende = Now

        ' The logging branch selects on the _Type field, while the message branch further down
        ' selects on the Type property; keep both in mind when adding an export type.
        Select Case _Type
            Case eExportTypes.MBCS_MultiBaseCS, eExportTypes.MBCS_MultiBaseCS

                ' Verarbeitungszeit berechnen
                If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                    ' DateDiff with DateInterval.Second counts the second boundaries crossed. For
                    ' example, a start at 10:00:05 and an end at 10:01:07 give 62, which is
                    ' written into the log text as "62 Sekunden".
                    Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                    ' For this type the detail column of the log holds the storage access code
                    ' rather than a file name.
                    _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "Zugriffscode: " & _Export_MBCS_MultiBaseCS.Properties.MBCSStorage_ID_Storage, -1, -1)
                Else
                    _App.AddLog(LogAction, "Export abgeschlossen", "Zugriffscode: " & _Export_MBCS_MultiBaseCS.Properties.MBCSStorage_ID_Storage, -1, -1)
                End If

                ' The access code text replaces the file name on the _Export record, before Store
                ' is called further down, so the stored record carries the code instead of a path.
                If _Export IsNot Nothing Then
                    _Export.FileName = "Zugriffscode: " & _Export_MBCS_MultiBaseCS.Properties.MBCSStorage_ID_Storage
                End If

            ' Logs the table export's storage ID in the same way as the MultiBaseCS case, but
            ' leaves _Export.FileName unchanged.
            Case eExportTypes.Table

                ' Verarbeitungszeit berechnen
                If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                    Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                    _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "Zugriffscode: " & _Export_Table.Properties.Storage_ID_Storage, -1, -1)
                Else
                    _App.AddLog(LogAction, "Export abgeschlossen", "Zugriffscode: " & _Export_Table.Properties.Storage_ID_Storage, -1, -1)
                End If

            ' These targets have no single output file, so their log entries carry an empty detail
            ' text. MBCS_Cloud is logged here but gets its own message case further down.
            Case eExportTypes.CSV_BatBase, 
                       eExportTypes.CSV_Wolf, eExportTypes.REST_Naturgucker,
                       eExportTypes.MBCS_Cloud, eExportTypes.REST_Ornitho,
                       eExportTypes.REST_Werbeo
                ' Verarbeitungszeit berechnen
                If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                    Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                    _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "", -1, -1)
                Else
                    _App.AddLog(LogAction, "Export abgeschlossen", "", -1, -1)
                End If

            ' For the SDF variants, two log entries are written, one for each output file; every
            ' other BirdBase variant logs _FileName once.
            Case eExportTypes.BirdBase
                ' Verarbeitungszeit berechnen

                Select Case Properties_Export_BirdBase.Export_Type
                    Case BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF, BaseClasses.clsEnums.eExport_BirdBase_Type.Beobachtungen_SDF_4

                        ' When timing data is present, this entry names the Beringungen file from
                        ' the BirdBase properties; without timing data it falls back to _FileName.
                        If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                            Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                            _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "Exportdatei: " & Properties_Export_BirdBase.FileName_Beringungen, -1, -1)
                        Else
                            _App.AddLog(LogAction, "Export abgeschlossen", "Exportdatei: " & _FileName, -1, -1)
                        End If

                        ' This is the second entry for the same run and names the Wiederfunde
                        ' file, with the same fallback to _FileName when no times are set.
                        If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                            Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                            _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "Exportdatei: " & Properties_Export_BirdBase.FileName_Wiederfunde, -1, -1)
                        Else
                            _App.AddLog(LogAction, "Export abgeschlossen", "Exportdatei: " & _FileName, -1, -1)
                        End If

                    Case Else
                        If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                            Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                            _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "Exportdatei: " & _FileName, -1, -1)
                        Else
                            _App.AddLog(LogAction, "Export abgeschlossen", "Exportdatei: " & _FileName, -1, -1)
                        End If
                End Select


            ' Every type not matched above logs the generic "Exportdatei" detail built from
            ' _FileName.
            Case Else
                ' Verarbeitungszeit berechnen
                If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
                    Sekunden = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                    _App.AddLog(LogAction, "Export abgeschlossen, Verarbeitungszeit: " & Sekunden & " Sekunden", "Exportdatei: " & _FileName, -1, -1)
                Else
                    _App.AddLog(LogAction, "Export abgeschlossen", "Exportdatei: " & _FileName, -1, -1)
                End If
        End Select

        ' und speichern
        If _Export IsNot Nothing Then
            ' The flag is set before Store so that the record written by Store carries the commit
            ' state. When _Export is Nothing, nothing is persisted at all.
            _Export.Flag_Commit = True
            _Export.Store()
        End If


        ' Meldung über Erfolg anzeigen
        Select Case Type
            ' In a test run no message is shown. If FFH errors were collected, the error form
            ' takes the place of the success box.
            Case eExportTypes.Excel_Beobachtungen, eExportTypes.XML_Habides_Plus

                If Not _IsTestlauf Then
                    If FFHExportErrors.Count > 0 Then
                        ShowFFHExportErrorsForm()
                    Else
                        If IsShowExportResultMsgBox Then
                            MessageBox.Show("Der Export wurde abgeschlossen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If

            ' These REST and CSV types check the general ExportErrors collection instead of
            ' FFHExportErrors.
            Case eExportTypes.CSV_BatBase, eExportTypes.CSV_Wolf, eExportTypes.REST_Naturgucker, eExportTypes.REST_Ornitho, eExportTypes.REST_Werbeo

                If Not _IsTestlauf Then
                    If ExportErrors.Count > 0 Then
                        ShowExportErrorsForm()
                    Else
                        If IsShowExportResultMsgBox Then
                            MessageBox.Show("Der Export wurde abgeschlossen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If

            ' The success text depends on how many items the cloud export reports as transferred.
            Case eExportTypes.MBCS_Cloud

                If Not _IsTestlauf Then
                    If ExportErrors.Count > 0 Then
                        ShowExportErrorsForm()
                    Else
                        If IsShowExportResultMsgBox Then
                            ' With NumWorkDone of 0 the text says no observations were sent, with
                            ' 1 it uses the singular, and with 5 it reads "Es wurden 5
                            ' Beobachtungen zur Cloud übertragen."
                            Select Case _Export_Cloud.NumWorkDone
                                Case 0
                                    MessageBox.Show("Der Export wurde abgeschlossen." & vbCrLf & vbCrLf & "Es wurden keine Beobachtungen zur Cloud übertragen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Case 1
                                    MessageBox.Show("Der Export wurde abgeschlossen." & vbCrLf & vbCrLf & "Es wurde 1 Beobachtung zur Cloud übertragen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)

                                Case Else
                                    MessageBox.Show("Der Export wurde abgeschlossen." & vbCrLf & vbCrLf & "Es wurden " & _Export_Cloud.NumWorkDone & " Beobachtungen zur Cloud übertragen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)

                            End Select

                        End If
                    End If
                End If

            ' For these types the log form is shown instead of a message box, but only outside a
            ' test run and only when IsShowExportLogsForm is set.
            Case eExportTypes.MBFiles, eExportTypes.MBFiles, eExportTypes.XML_FloraMV, eExportTypes.MDB_BatBase

                If Not _IsTestlauf Then
                    If IsShowExportLogsForm Then
                        ShowExportLogsForm()
                    End If
                End If

            ' Unlike the branches above, this case does not check _IsTestlauf. The dialog is shown
            ' whenever IsShowExportResultMsgBox is set.
            Case eExportTypes.MBCS_MultiBaseCS, eExportTypes.MBCS_MultiBaseCS
                ' Zugriffscode anzeigen
                If IsShowExportResultMsgBox Then
                    Antwort = ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Der Export wurde abgeschlossen.", TaskDialogIcon.Information, "Der Zugriffscode lautet: " & _Export_MBCS_MultiBaseCS.Properties.MBCSStorage_ID_Storage & vbCrLf & vbCrLf & "Möchten Sie den Zugriffscode in die Zwischenablage kopieren?", TaskDialogCommonButtons.Ok Or TaskDialogCommonButtons.Cancel, "", 220, "", TaskDialogIcon.Information)
                End If

                ' When the dialog was skipped, Antwort is still 0, so the copy happens only when
                ' that value equals the Ok constant.
                If Antwort = AKTaskDialogCommonButtons.Ok Then
                    ' The storage ID is passed through NZ with an empty-string fallback before it
                    ' is placed on the clipboard.
                    My.Computer.Clipboard.SetText(NZ(_Export_MBCS_MultiBaseCS.Properties.MBCSStorage_ID_Storage, ""))
                End If

            Case eExportTypes.Table
                ' Zugriffscode anzeigen
                If IsShowExportResultMsgBox Then
                    ' Same dialog as the MultiBaseCS case, but it shows the table export's storage
                    ' ID.
                    Antwort = ShowTaskDialog(_App.System.MainWindow, "MultiBaseCS", "Der Export wurde abgeschlossen.", TaskDialogIcon.Information, "Der Zugriffscode lautet: " & _Export_Table.Properties.Storage_ID_Storage & vbCrLf & vbCrLf & "Möchten Sie den Zugriffscode in die Zwischenablage kopieren?", TaskDialogCommonButtons.Ok Or TaskDialogCommonButtons.Cancel, "", 220, "", TaskDialogIcon.Information)
                End If

                If Antwort = AKTaskDialogCommonButtons.Ok Then
                    ' Here the ID is handed to SetText directly, without the NZ fallback used in
                    ' the MultiBaseCS case.
                    My.Computer.Clipboard.SetText(_Export_Table.Properties.Storage_ID_Storage)
                End If

            Case Else
                ' The fallback for all other types shows the plain success box and does not check
                ' _IsTestlauf.
                If IsShowExportResultMsgBox Then
                    MessageBox.Show("Der Export wurde abgeschlossen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Runs when any of the listed export objects raises WorkCanceled. It logs the cancellation
    ''' with elapsed time and informs the user. Unlike the completion handler, it does not commit or
    ''' store _Export.
    ''' </summary>
    Private Sub _Export_WorkCanceled() Handles _
                    _Export_BFN_Monitoring_Arten.WorkCanceled,
                    _Export_BFN_Monitoring_Arten_Bulk.WorkCanceled,
                    _Export_BFN_Monitoring_Arten_Verbreitung.WorkCanceled,
                    _Export_BFN_Monitoring_LRT.WorkCanceled,
                    _Export_BFN_Monitoring_LRT_Bulk.WorkCanceled,
                    _Export_BFN_Monitoring_Shape.WorkCanceled,
                    _Export_BirdBase.WorkCanceled,
                    _Export_DarwinCore.WorkCanceled,
                    _Export_Excel_Beobachtungen.WorkCanceled,
                    _Export_FFH_Excel.WorkCanceled,
                    _Export_FFH_PDF.WorkCanceled,
                    _Export_FloraMV.WorkCanceled,
                    _Export_FlorWin.WorkCanceled,
                    _Export_Insectis.WorkCanceled,
                    _Export_Mark_BatBase.WorkCanceled,
                    _Export_MBCS_MultiBaseCS.WorkCanceled,
                    _Export_MBFiles.WorkCanceled,
                    _Export_MDB_BatBase.WorkCanceled,
                    _Export_REST_Batlas.WorkCanceled,
                    _Export_REST_Coleoweb.WorkCanceled,
                    _Export_REST_InSax.WorkCanceled,
                    _Export_REST_Naturgucker.WorkCanceled,
                    _Export_REST_Ornitho.WorkCanceled,
                    _Export_REST_Werbeo.WorkCanceled,
                    _Export_Shape_BatBase.WorkCanceled,
                    _Export_Shape_Beobachtungen.WorkCanceled,
                    _Export_Shape_Orte.WorkCanceled,
                    _Export_Shape_Orte_Transponiert.WorkCanceled,
                    _Export_Shape_Raster.WorkCanceled,
                    _Export_Shape_Verbreitungsgebiet.WorkCanceled,
                    _Export_Table.WorkCanceled,
                    _Export_Cloud.WorkCanceled,
                    _Export_XML_Beobachtungen.WorkCanceled,
                    _Export_XML_Habides_Plus.WorkCanceled,
                    _Export_CSV_BatBase.WorkCanceled,
                    _Export_CSV_KBS.WorkCanceled,
                    _Export_CSV_Wolf.WorkCanceled,
                    _Export_MDB_Bundeslandvorkommen.WorkCanceled

        ' Endzeit vermerken
        _Time_Ende = Now

        ' Verarbeitungszeit berechnen
        If _Time_Start IsNot Nothing AndAlso _Time_Ende IsNot Nothing Then
            ' Same seconds calculation as on completion, but the log text says "abgebrochen" and
            ' the detail column is left empty for every type.
            Dim Sekunden As Integer = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
            _App.AddLog(LogAction, "Export abgebrochen, Verarbeitungszeit: " & Sekunden & " Sekunden", "", -1, -1)
        Else
            _App.AddLog(LogAction, "Export abgebrochen", "", -1, -1)
        End If

        ' Blocks the handling thread for 300 ms before the message box appears.
        System.Threading.Thread.Sleep(300)

        ' The cancel message is shown regardless of _IsTestlauf and IsShowExportResultMsgBox.
        MessageBox.Show("Der Export wurde abgebrochen.", _App.Version.AppTitle(), MessageBoxButtons.OK, MessageBoxIcon.Information)

        ' Only the MBFiles and MultiBaseCS types release their export object on cancel.
        Select Case Type
            Case eExportTypes.MBFiles, eExportTypes.MBCS_MultiBaseCS,
                    eExportTypes.MBFiles, eExportTypes.MBCS_MultiBaseCS
                ' Rücksetzen
                If _Export_MBCS_MultiBaseCS IsNot Nothing Then
                    ' After disposal the field is cleared, so ExportLogs will return an empty list
                    ' for these types until a new export object is assigned.
                    _Export_MBCS_MultiBaseCS?.Dispose()
                    _Export_MBCS_MultiBaseCS = Nothing
                End If
        End Select

    End Sub



#End Region

#Region "Allgemeine Funktionen und Sub"

    ''' <summary>
    ''' Log category for AddLog, derived from _Type. Any type not listed falls back to
    ''' eOtherExport.
    ''' </summary>
    Private ReadOnly Property LogAction As BaseClasses.clsEnums.eAction
        Get
            ' Maps the current _Type to a log category. For example, DarwinCore gives eXML,
            ' Excel_Beobachtungen gives eExcelExport, and CSV_Wolf falls through to eOtherExport.
            Select Case _Type
                ' set aside: eExportTypes declares no BFN_Monitoring (format of another version): Case eExportTypes.BFN_Monitoring

                    ' Return BaseClasses.clsEnums.eAction.Export_BFN_Monitoring

                Case eExportTypes.MBFiles,
                    eExportTypes.MBCS_MultiBaseCS,
                    eExportTypes.MBFiles,
                    eExportTypes.MBCS_MultiBaseCS

                    ' The database-style exports are logged as database exports.
                    Return BaseClasses.clsEnums.eAction.eDatenbankExport

                Case eExportTypes.MDB_Beobachtungen, eExportTypes.Excel_Beobachtungen, eExportTypes.XML_Habides_Plus

                    Return BaseClasses.clsEnums.eAction.eExcelExport

                Case eExportTypes.XML_FloraMV, eExportTypes.XML_Beobachtungen, eExportTypes.DarwinCore, eExportTypes.MDB_Insectis

                    Return BaseClasses.clsEnums.eAction.eXML

                Case Else
                    Return BaseClasses.clsEnums.eAction.eOtherExport
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Builds a one-table DataSet for a result view. Errors take precedence: if any exist, the log
    ''' items are ignored even when present. With no errors and no logs the property returns
    ''' Nothing. Each call builds a fresh DataSet.
    ''' </summary>
    Public ReadOnly Property ExportStatDetails_Dataset As DataSet
        Get
            ' Datensatz erstellen
            Dim _Dataset As New DataSet
            Dim _DatasetTable As New DataTable
            Dim _Column As DataColumn
            Dim _DatasetRow As DataRow

            ' Error mode uses two string columns. For example, two error items produce two rows
            ' holding each item's RowKey and ErrorMsg.
            If ExportErrors.Count > 0 Then
                ' Spalten erstellen
                _Column = New DataColumn("GUID_Daten", System.Type.GetType("System.String"))
                _DatasetTable.Columns.Add(_Column)

                _Column = New DataColumn("Fehler", System.Type.GetType("System.String"))
                _DatasetTable.Columns.Add(_Column)


                ' Zeilen erstellen
                For Each _Error As NORNERIO.Standard.Components.clsLogItem In ExportErrors
                    ' Rows.Add() with no arguments appends an empty row and returns it, which is
                    ' then filled through the column names.
                    _DatasetRow = _DatasetTable.Rows.Add()

                    With _DatasetRow
                        ' RowKey goes into GUID_Daten so that each error message stays linked to
                        ' its data record.
                        .Item("GUID_Daten") = _Error.RowKey
                        .Item("Fehler") = _Error.ErrorMsg
                    End With

                Next

                ' Datensatz ergänzen
                _Dataset.Tables.Add(_DatasetTable)

                ' und zurückgeben
                Return _Dataset

            ElseIf ExportLogs.Count > 0 Then
                ' Spalten erstellen
                _Column = New DataColumn("Meldung", System.Type.GetType("System.String"))
                ' Log mode has a single Meldung column, filled from each item's ErrorMsg.
                _DatasetTable.Columns.Add(_Column)


                ' Zeilen erstellen
                For Each _ExportLog As NORNERIO.Standard.Components.clsLogItem In ExportLogs
                    _DatasetRow = _DatasetTable.Rows.Add()

                    With _DatasetRow
                        .Item("Meldung") = _ExportLog.ErrorMsg
                    End With

                Next

                ' Datensatz ergänzen
                _Dataset.Tables.Add(_DatasetTable)

                ' und zurückgeben
                Return _Dataset

            Else
                ' Callers must handle Nothing here, because no empty DataSet is returned.
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Only the MBFiles and MultiBaseCS types supply real log items. For every other type, each
    ''' call returns a new empty list, so anything added to it is not kept.
    ''' </summary>
    Public ReadOnly Property ExportLogs As List(Of NORNERIO.Standard.Components.clsLogItem)
        Get
            ' Jetzt noch die Logs zu jedem Datensatz hinzufügen
            Select Case _Type
                Case eExportTypes.MBFiles, _
                    eExportTypes.MBCS_MultiBaseCS, _
                    eExportTypes.MBFiles, _
                    eExportTypes.MBCS_MultiBaseCS

                    If _Export_MBCS_MultiBaseCS IsNot Nothing Then
                        ' Returns the list exposed by the MultiBaseCS export object. The field is
                        ' cleared after a cancel, and the branch below then takes over.
                        Return _Export_MBCS_MultiBaseCS.ExportLogs
                    Else
                        Return New List(Of NORNERIO.Standard.Components.clsLogItem)
                    End If

                Case Else
                    Return New List(Of NORNERIO.Standard.Components.clsLogItem)

            End Select

        End Get
    End Property

#End Region

End Class
