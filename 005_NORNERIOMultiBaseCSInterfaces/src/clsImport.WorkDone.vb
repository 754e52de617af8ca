' Finishes an import once any of the importer objects signals WorkDone. It runs as the single
' shared handler, and it branches on the import Type rather than on which importer raised the
' event. The steps run in a fixed order: clean up temporary files, show errors, roll back or
' commit the transaction, and write one log entry. It then refreshes the origin lists, raises the
' application's import-done event and checks limits. The flags _IsCanceled, _IsDone,
' _Time_Start/_Time_Ende and RollBackTransaction are shared with the rest of the class and decide
' which of these steps actually happen.
Imports System.Data.OleDb
Imports System.IO
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports System.Xml
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports ICSharpCode.SharpZipLib.Zip
Imports Syncfusion.Windows.Forms.Grid
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.UserControls
Imports Syncfusion.Windows.Forms.Grouping
Imports System.Xml.Serialization
Imports Microsoft.Samples

''' <summary>
''' Klasse zum Import von Daten nach MultiBaseCS
'''.</summary>
Partial Public Class clsImport

#Region "Eigenschaften"

#End Region

#Region "Private Eigenschaften und Methoden"

    ''' <summary>
    ''' Arbeitsschritte bei der Beendigung des Imports.
    ''' </summary>
    Private Sub _Import_WorkDone() Handles _Import_FloraMV.WorkDone, _Import_Shape_Orte.WorkDone, _Import_Excel_Orte.WorkDone, _Import_Shape_Orte_Transponiert.WorkDone, _Import_Excel_BatBase.WorkDone, _Import_REST_Naturgucker.WorkDone, _Import_Table.WorkDone, _Import_File_Beobachtungen.WorkDone, _Import_Cloud.WorkDone, _Import_REST_Werbeo.WorkDone, _Import_REST_Ornitho.WorkDone, _Import_DarwinCore.WorkDone, _Import_Excel_Beobachtungen.WorkDone, _Import_FFH_Monitoring.WorkDone, _Import_MBRef.WorkDone, _Import_REST_Artenfinder.WorkDone, _Import_REST_InSax.WorkDone, _Import_FlorWin.WorkDone, _Import_WinArt.WorkDone, _Import_MBCS_MultiBaseCS.WorkDone

        ' Whole seconds between start and end, filled only when both timestamps exist.
        Dim _Zeit As Integer
        ' Suffix for the log title; it stays empty when no start time was recorded, so the log
        ' entry then simply has no duration.
        Dim _Zeit_Text As String = ""
        ' Log title prefix, set to either "Import abgeschlossen" or "Import zurückgerollt" by the
        ' branches below.
        Dim _Action As String = ""
        ' Turns False once a FailOnError rollback has happened, which skips the statistics form
        ' and the commit/rollback decision.
        Dim _Ok As Boolean = True
        ' Becomes True only on the two completion paths (no open transaction, or commit), and
        ' gates both the log entry and ImportComplete.
        Dim _Import_Done As Boolean = False

        Try
            ' A cancelled import leaves at once; the Finally block still runs, so BusyEnd is
            ' called on this path too.
            If _IsCanceled = True Then
                Return
            End If

            ' The end time is taken here, before rollback, commit and Datenpflege, so the logged
            ' duration covers only the import work itself.
            _Time_Ende = Now
            _IsDone = True

            Select Case Type

                Case eImportTypes.MBCS_File, eImportTypes.MBCS_Online
                    ' Only a packed .mbcx source leaves a separate .mbcs database behind; a direct
                    ' source file is left alone.
                    Select Case System.IO.Path.GetExtension(_FileName).Trim.ToLower
                        Case ".mbcx"
                            'MultiBaseCS-Datei soll keine Daten mehr enthalten 
                            If Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Contains(".mbcs") Then
                                ' Deletes the database file at DataBasePath, but only when it
                                ' still exists.
                                If System.IO.File.Exists(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath) = True Then System.IO.File.Delete(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath)
                                ' The matching .ldb lock file has the same path with the extension
                                ' swapped. For example, C:\tmp\a.mbcs becomes C:\tmp\a.ldb.
                                If System.IO.File.Exists(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Replace(".mbcs", ".ldb")) = True Then System.IO.File.Delete(Properties_Import_MBCS_MultiBaseCS.DataBase.DataBasePath.Replace(".mbcs", ".ldb"))
                            End If
                    End Select

            End Select

            'Fehler beim Import anzeigen - nur der Vollständigkeit halber - wird bei DoImport auch gemacht
            If ShowImportErrors = True Then
                ' The error form is shown only if at least one import error was collected; an
                ' empty list shows nothing.
                If ImportErrors.Count > 0 Then
                    ShowImportErrorsForm()
                End If
            End If

            'Fehlerbehandlung
            If FailOnError = True Then
                ' With FailOnError, a single collected error is enough to discard the whole
                ' import.
                If ImportErrors.Count > 0 Then
                    ' RollBack is followed by clearing cached data, so no cached rows from the
                    ' discarded import stay visible.
                    RollBack()
                    Application.ClearCacheData()
                    ' Marks the import as cancelled. _Import_Done stays False, so no log entry is
                    ' written for this run.
                    _IsCanceled = True
                    _Action = "Import zurückgerollt"
                    _Ok = False
                End If
            End If

            'Statistik anzeigen
            If _Ok = True Then
                If ShowImportStat = True Then
                    ' If the statistics form returns False, the import is rolled back instead of
                    ' committed in the next step.
                    If ShowImportStatForm() = False Then
                        RollBackTransaction = True
                    End If
                End If
            End If

            'Rollback oder Commit
            If _Ok = True Then
                If RollBackTransaction = True Then
                    ' Rollback is only possible while the database still holds an open
                    ' transaction.
                    If Application.Database.HasTransaction = True Then
                        RollBack()
                        Application.ClearCacheData()
                        _IsCanceled = True
                        _Action = "Import zurückgerollt"
                        If ShowImportResultMsgBox = True Then
                            ' The result dialog is optional and depends on ShowImportResultMsgBox.
                            ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "Der Import wurde zurückgerollt.", TaskDialogIcon.Information, "Es wurden keine Daten importiert.", TaskDialogCommonButtons.Ok, "", 170, "", TaskDialogIcon.Information)
                        End If
                    Else
                        ' With RollBackTransaction set but no open transaction, nothing can be
                        ' undone. This path clears the cache and is treated and logged as a
                        ' completed import, without Commit or DoDatenpflege.
                        Application.ClearCacheData()

                        _Action = "Import abgeschlossen"

                        _Import_Done = True
                        ' When the statistics form was already shown, it has informed the user, so
                        ' the success dialog is suppressed; both flags decide this.
                        If ShowImportStat = False And ShowImportResultMsgBox = True Then
                            ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "Import abgeschlossen", TaskDialogIcon.Information, "Der Import wurde erfolgreich abgeschlossen.", TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                        End If
                    End If
                Else

                    ' Commit runs before DoDatenpflege, so the data-maintenance step works on data
                    ' that is already committed.
                    Commit()

                    DoDatenpflege()

                    _Action = "Import abgeschlossen"

                    ' The cache is cleared only after Commit and Datenpflege, so later reads load
                    ' the final state.
                    Application.ClearCacheData()

                    _Import_Done = True
                    If ShowImportStat = False And ShowImportResultMsgBox = True Then
                        ShowTaskDialog(Application.System.MainWindow, "MultiBaseCS", "Import abgeschlossen", TaskDialogIcon.Information, "Der Import wurde erfolgreich abgeschlossen.", TaskDialogCommonButtons.Ok, "", 200, "", TaskDialogIcon.Information)
                    End If

                End If
            Else
                'nichts tun
            End If

            'Zeit protokollieren
            If _Time_Start.HasValue = True And _Time_Ende.HasValue = True Then
                ' DateDiff with DateInterval.Second counts whole seconds. For example, 10:00:05 to
                ' 10:01:10 gives 65.
                _Zeit = DateDiff(DateInterval.Second, _Time_Start.Value, _Time_Ende.Value)
                ' With the example above, this yields ", Verarbeitungszeit: 65 Sekunden".
                _Zeit_Text = ", Verarbeitungszeit: " & _Zeit & " Sekunden"
            End If

            ' One log entry per completed import, with a title and detail text chosen by Type. A
            ' Type without a matching case writes no entry.
            If _Import_Done = True Then

                Select Case Type

                    Case eImportTypes.DarwinCore
                        Application.AddLog(LogAction, _Action & ": " & "Darwin Core-Archiv", NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Biofliege
                        Application.AddLog(LogAction, _Action & ": " & "Biofliege", NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Excel_BatBase
                        Application.AddLog(LogAction, _Action & ": " & "Excel-Datei (BatBase)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Excel_Beobachtungen
                        Application.AddLog(LogAction, _Action & ": " & "Excel-Datei" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Excel_Orte
                        Application.AddLog(LogAction, _Action & ": " & "Excel-Datei (Orte und Gebiete)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.FischartenKataster
                        Application.AddLog(LogAction, _Action & ": " & "Fischartenkataster" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.MBCS_File
                        ' The MultiBaseCS variants pass the inserted and updated counters of
                        ' tblDaten as the last two arguments. Most other cases pass -1 for both.
                        Application.AddLog(LogAction, _Action & ": " & "MultiBaseCS-Datei" & _Zeit_Text, "Importdatei: " & _FileName, _Import_MBCS_MultiBaseCS.Counter_Inserted(eTables.tblDaten), _Import_MBCS_MultiBaseCS.Counter_Updated(eTables.tblDaten))

                    Case eImportTypes.MBCS_UDL
                        Application.AddLog(LogAction, _Action & ": " & "MultiBaseCS-Datenbank" & _Zeit_Text, "Importdatei: " & _FileName, _Import_MBCS_MultiBaseCS.Counter_Inserted(eTables.tblDaten), _Import_MBCS_MultiBaseCS.Counter_Updated(eTables.tblDaten))

                    Case eImportTypes.MBCS_Online
                        ' An online import has no file, so the storage ID is logged instead of the
                        ' file name.
                        Application.AddLog(LogAction, _Action & ": " & "MultiBaseCS-Online-Speicher" & _Zeit_Text, "Speicher-ID: " & Properties_Import_MBCS_MultiBaseCS.MBCSStorage_ID_Storage, _Import_MBCS_MultiBaseCS.Counter_Inserted(eTables.tblDaten), _Import_MBCS_MultiBaseCS.Counter_Updated(eTables.tblDaten))

                    Case eImportTypes.Images
                        Application.AddLog(LogAction, _Action & ": " & "Bilder und Dokumente" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Shape_Orte
                        Application.AddLog(LogAction, _Action & ": " & "Shape-Datei (Orte und Gebiete)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.FFH_Monitoring_MDB
                        Application.AddLog(LogAction, _Action & ": " & "Access-Datenbank (FFH-Monitoring)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.XML_FFH_Monitoring
                        Application.AddLog(LogAction, _Action & ": " & "XML-Datei (FFH-Monitoring)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.XML_FloraMV
                        Application.AddLog(LogAction, _Action & ": " & "XML-Datei (FloraMV)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.XML_FlorWin
                        Application.AddLog(LogAction, _Action & ": " & "XML-Datei (FlorWIN)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.XML_Ornitho
                        Application.AddLog(LogAction, _Action & ": " & "XML-Datei (Ornitho.de)" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Images
                        Application.AddLog(LogAction, _Action & ": " & "Bilddateien" & _Zeit_Text, "Anzahl Bilddateien: " & Properties_Import_Images.Files.Count & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.MDB_Beobachtungen
                        Application.AddLog(LogAction, _Action & ": " & "Access-Datenbank" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.MBREF_Referenzlistenupdate
                        Application.AddLog(LogAction, _Action & ": " & "Referenzlistenupdate" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.WinArt
                        Application.AddLog(LogAction, _Action & ": " & "WinArt-Datenbank" & _Zeit_Text, "Importdateien: " & Properties_Import_WinArt.Files.Count & ", " & NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.MBCS_Cloud
                        ' The + binds tighter than the &, so the counters are added before
                        ' concatenation. For example, 3 inserted and 4 updated gives "7
                        ' verarbeitet".
                        Application.AddLog(LogAction, _Action & ": " & "Webservice (cloud.example)" & _Zeit_Text, _Import_Cloud.Counter_Inserted(eTables.tblDaten) + _Import_Cloud.Counter_Updated(eTables.tblDaten) & " verarbeitet", -1, -1)

                    Case eImportTypes.REST_Naturgucker
                        Application.AddLog(LogAction, _Action & ": " & "Webservice (naturgucker.de)" & _Zeit_Text, NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.REST_Artenfinder
                        Application.AddLog(LogAction, _Action & ": " & "Webservice (artenfinder.net)" & _Zeit_Text, NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.REST_Werbeo
                        ' The survey is named in the log title only when a non-blank SurveyName is
                        ' set.
                        If Properties_Import_Werbeo.SurveyName.Trim <> "" Then
                            Application.AddLog(LogAction, _Action & ": " & "Webservice (Werbeo, Portal: " & Properties_Import_Werbeo.PortalName & ", Survey: " & Properties_Import_Werbeo.SurveyName & ")" & _Zeit_Text, NumWorkDone & " verarbeitet", -1, -1)
                        Else
                            Application.AddLog(LogAction, _Action & ": " & "Webservice (Werbeo, Portal: " & Properties_Import_Werbeo.PortalName & ")" & _Zeit_Text, NumWorkDone & " verarbeitet", -1, -1)
                        End If

                    Case eImportTypes.REST_InSax
                        Application.AddLog(LogAction, _Action & ": " & "Webservice (Insekten-Portale, Portal: " & Properties_Import_InSax.PortalName & ")" & _Zeit_Text, NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.REST_Ornitho
                        Application.AddLog(LogAction, _Action & ": " & "Webservice (ornitho.de)" & _Zeit_Text, NumWorkDone & " verarbeitet", -1, -1)

                    Case eImportTypes.Insectis
                        ' Only the Insectis and Mykis subtypes produce a log entry.
                        Select Case Properties_Import_Insectis.Type
                            Case eTypeInsectis.Insectis
                                Application.AddLog(LogAction, _Action & ": " & "InsectIS-Austauschformat" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
                            Case eTypeInsectis.Mykis
                                Application.AddLog(LogAction, _Action & ": " & "MykIS-Austauschformat" & _Zeit_Text, "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
                        End Select

                    Case eImportTypes.Tables
                        ' Only the KorrekturElemente table type is logged; other table types write
                        ' nothing here.
                        Select Case Properties_Import_Table.Table_Type
                            Case eInterfaceTableType.KorrekturElemente
                                Application.AddLog(LogAction, _Action & ": " & "Korrekturliste" & _Zeit_Text, "Speicher-ID: " & Properties_Import_Table.Storage_ID_Storage & ", " & NumWorkDone & " verarbeitet", -1, -1)
                        End Select

                    Case eImportTypes.FILE_Beobachtungen
                        ' A blank TableName leaves the table part out of the detail text.
                        If Properties_Import_File_Beobachtungen.TableName.Trim = "" Then
                            Application.AddLog(LogAction, _Action & ": " & "Datei", "Importdatei: " & _FileName & ", " & NumWorkDone & " verarbeitet", -1, -1)
                        Else
                            Application.AddLog(LogAction, _Action & ": " & "Datei", "Importdatei: " & _FileName & ", Tabelle: " & Properties_Import_File_Beobachtungen.TableName & ", " & NumWorkDone & " verarbeitet", -1, -1)
                        End If

                End Select

            End If

            Select Case Type

                Case eImportTypes.MBCS_Online
                    ' The online source is notified only after a completed import, never after a
                    ' rollback or FailOnError abort.
                    If _Import_Done = True Then _Import_MBCS_MultiBaseCS.ImportComplete()

            End Select

            'Datenbank-Workflows, zusatzimporte, etc.
            Select Case Type
                ' These types can add origin (Herkunft) entries. Their combo list is refreshed
                ' whether the import was committed or rolled back.
                Case eImportTypes.XML_Ornitho, eImportTypes.XML_FlorWin, eImportTypes.XML_FloraMV, eImportTypes.Excel_Beobachtungen, eImportTypes.MBCS_File, eImportTypes.MBCS_Online, eImportTypes.MDB_Beobachtungen, eImportTypes.WinArt, eImportTypes.Insectis, eImportTypes.MBCS_Online, eImportTypes.FILE_Beobachtungen, eImportTypes.MBCS_Cloud
                    Application.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Herkunft)
            End Select

            ' Listeners are notified on every path that reaches this line, including rollbacks.
            ' Only the early return for a cancelled import skips it.
            Application.RaiseEvent_ImportDone()
            Application.UpdateLimitReached()

        Catch ex As Exception
            ' Any failure is rethrown with a German message, and the original exception is kept as
            ' InnerException.
            Throw New Exception("Der Import konnte nicht erfolgreich abgeschlossen werden.", ex)
        Finally
            ' The busy state is always ended, including after an early return or an exception.
            Application.BusyEnd("Import")
        End Try

    End Sub

#End Region

End Class
