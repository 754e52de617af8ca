' Initializes the databases checked in the wizard. After a confirmation dialog, it connects to
' each database in turn and skips any it cannot reach or that is currently open. For the rest it
' empties the tables, checks the table version and then imports master data, users (or creates an
' admin), user SQLs and saved queries, depending on the checkboxes. Source data is loaded on first
' need and reused for later databases, and document directories are cleared once after the loop.
' The _InitialisierungLaeuft flag blocks re-entry and closing of the form while a run is active.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables.clsTables
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports Microsoft.Samples
Imports System.IO

Namespace DevEx
Partial Public Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    ''' <summary>
    ''' Progress is written as numbered phase lines to lstResults, and lblProgress shows detail text
    ''' that is cleared after each phase.
    ''' </summary>
    Private Sub InitDataBase()
        ' Phase counter, reset for each database. The document phase after the loop continues from
        ' the last value, so with two databases that each reach phase 2, the directory phase is
        ' reported as "Phase 3".
        Dim Zaehler As Integer = 0
        Dim ConnectionObject As Object = Nothing
        Dim SourceServer As String = ""
        Dim Pfade As New List(Of String)
        ' Master data tables read once from the file and imported into every database in the run.
        Dim STB As Dictionary(Of eTables, DataTable) = Nothing
        Dim StammdatenWurdenGelesen As Boolean = False
        ' Passed to StammdatenLaden; if no tables come back, its value is added to the result
        ' list.
        Dim DateiName As String = ""
        Dim QuellBenutzer As List(Of clsQuellBenutzer) = Nothing
        Dim QuellBenutzerSQLs As DataSet = Nothing
        Dim QuellAbfragen As DataSet = Nothing
        Dim QuellAbfragenGeladen As Boolean = False
        Dim MSGBox As String

        ' Navigation flags of the result page, saved before they are forced off and restored in
        ' the outer Finally.
        Dim AllowBack As Boolean
        Dim AllowCancel As Boolean
        Dim AllowFinish As Boolean

        ' Application.DoEvents lets clicks through during the run, so a second start must be
        ' ignored here.
        If _InitialisierungLaeuft Then Exit Sub
        lstResults.Items.Clear()
        lblProgress.Text = ""

        ' The count only chooses singular or plural wording; with zero checked entries the plural
        ' dialog appears and the loop does nothing.
        If AngehakteDatenbanken().Count = 1 Then
            MSGBox = "Möchten Sie die ausgewählte Datenbank wirklich initialisieren?" & vbNewLine & vbNewLine &
                     "Beim Initialisieren der Datenbank gehen alle enthaltenen Daten verloren."
            ' Any answer other than Yes leaves before the form state is touched.
            If ShowTaskDialog(Me,
                              _App.Version.AppTitle,
                              "Datenbank initialisieren",
                              TaskDialogIcon.Error,
                              MSGBox,
                              TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No,
                              "",
                              250UI,
                              "",
                              TaskDialogIcon.Information) <> AKTaskDialogCommonButtons.Yes Then
                Exit Sub
            End If
        Else
            MSGBox = "Möchten Sie die ausgewählten Datenbanken wirklich initialisieren?" & vbNewLine & vbNewLine &
                     "Beim Initialisieren der Datenbanken gehen alle enthaltenen Daten verloren."
            If ShowTaskDialog(Me,
                              _App.Version.AppTitle,
                              "Datenbanken initialisieren",
                              TaskDialogIcon.Error,
                              MSGBox,
                              TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No,
                              "",
                              250UI,
                              "",
                              TaskDialogIcon.Information) <> AKTaskDialogCommonButtons.Yes Then
                Exit Sub
            End If
        End If

        AllowBack = Page_Result.AllowBack
        AllowCancel = Page_Result.AllowCancel
        AllowFinish = Page_Result.AllowFinish

        ' Set before the Try so the outer Finally always resets it, even when an exception or Exit
        ' Sub ends the run.
        _InitialisierungLaeuft = True
        Me.cmdInitDataBase.Enabled = False
        Me.UseWaitCursor = True
        Me.Cursor = Cursors.WaitCursor
        ' Lets the disabled button and wait cursor paint before the long work starts.
        Application.DoEvents()

        Try
            Me.lstResults.Items.Clear()
            Me.WizardControl.SelectedPage = Me.Page_Result
            Me.Page_Result.AllowBack = False
            Me.Page_Result.AllowCancel = False
            Me.Page_Result.AllowFinish = False

            '-----------------------------------------------------------------------------------------------------------------------
            'Datenbanken durchlaufen und ..
            '   >>..alle Tabellen leeren.
            '   >>..eine Kopie des Benutzers "Admin" dauerhaft anlegen, oder alle Anwender übernehmen.
            'Auflistung der Datenbanknamen der abzuarbeitenden Datenbanken
            For Each ListEntry In AngehakteDatenbanken()
                ' On a connection failure the message is logged with line breaks flattened to
                ' spaces so it fits on one list line, and the loop moves on to the next database.
                Try
                    ConnectionObject = _App.NetObjects.Access.ConnectDataBase_ConnectionString(CStr(ListEntry.Value), False)
                Catch ex As Exception
                    ConnectionObject = Nothing
                    lstResults.Items.Add("FEHLER: Keine Verbindung zur Datenbank " & ListEntry.Description & ", sie wurde nicht initialisiert.")
                    lstResults.Items.Add("   " & ex.Message.Trim.Replace(vbNewLine, " ").Replace(vbLf, " "))
                    Continue For
                End Try

                ' A Nothing result without an exception is treated as an unsupported database
                ' type.
                If ConnectionObject Is Nothing Then
                    lstResults.Items.Add("FEHLER: Die Datenbank " & ListEntry.Description & " wird nicht unterstützt und wurde nicht initialisiert.")
                    Continue For
                End If

                ' The inner Finally closes the connection on every exit from this block, including
                ' Continue For and Exit Sub.
                Try
                    '------------------------------------------------------------------------------------
                    'Prüfen, ob es sich um die geöffnete Datenbank handelt
                    If IstGeoeffneteDatenbank(ConnectionObject) Then
                        lstResults.Items.Add("FEHLER: " & ListEntry.Description & " ist die geöffnete Datenbank und wurde nicht initialisiert.")
                        Continue For
                    Else
                        lstResults.Items.Add("Datenbank wird initialisiert: " & ListEntry.Description)
                        lstResults.Refresh()
                    End If
                    Zaehler = 0

                    '------------------------------------------------------------------------------------
                    'Alle Tabellen leeren
                    Zaehler += 1
                    lstResults.Items.Add("Phase " & Zaehler & ": Datentabellen werden geleert")
                    lstResults.Refresh()
                    Application.DoEvents()
                    ' Tables are emptied before the version check below, so a database that fails
                    ' the check has already been cleared.
                    InitDataBase_ClearTables(ConnectionObject)
                    lblProgress.Text = ""
                    lblProgress.Refresh()

                    '------------------------------------------------------------------------------------
                    'Prüfen, ob die richtige Tabellenversion vorhanden ist
                    Zaehler += 1
                    lstResults.Items.Add("Phase " & Zaehler & ": Tabellenstruktur prüfen")
                    lstResults.Refresh()
                    Application.DoEvents()
                    ' The check takes the connection string, not the open connection. On failure
                    ' the whole run stops: remaining databases and the document phase are skipped
                    ' and "Verarbeitung beendet" is not written, but both Finally blocks still
                    ' run.
                    If Not InitDataBase_CheckTableVersion(CStr(ListEntry.Value)) Then
                        Exit Sub
                    End If

                    ' Runs without its own phase line, between the version check and the imports.
                    InitDataBase_ClearAdminCheck(ConnectionObject)
                    lblProgress.Text = ""
                    lblProgress.Refresh()

                    'Stammdaten importieren
                    If Me.chkImportStammdatenFromFile.Checked AndAlso File.Exists(Me.txtStammdatenFile.Value.Trim()) Then
                        Zaehler += 1
                        lstResults.Items.Add("Phase " & Zaehler & ": Stammdaten werden importiert")
                        lstResults.Refresh()
                        Application.DoEvents()

                        'Stammdaten laden, falls noch nicht geschehen
                        If Not StammdatenWurdenGelesen Then
                            lblProgress.Text = "Lese Stammdaten aus: " & Me.txtStammdatenFile.Value.Trim()
                            lblProgress.Refresh()
                            STB = StammdatenLaden(DateiName)
                            StammdatenWurdenGelesen = True
                        End If

                        If STB Is Nothing Then
                            lstResults.Items.Add(DateiName)
                        Else
                            InitDataBase_ImportStammdaten(ConnectionObject, STB)
                        End If
                    End If

                    lblProgress.Text = ""
                    lblProgress.Refresh()

                    ' Users are either copied from the source or replaced by a newly created
                    ' admin; the admin path logs no phase line.
                    If Me.chkUseUserFromDataBase.Checked Then
                        Zaehler += 1
                        lstResults.Items.Add("Phase " & Zaehler & ": Benutzer werden übernommen")
                        lstResults.Refresh()
                        Application.DoEvents()
                        ' Loaded lazily; because the test is on Nothing, a load that returns
                        ' Nothing is tried again for the next database.
                        If QuellBenutzer Is Nothing Then QuellBenutzer = QuellBenutzerLaden()
                        InitDataBase_ImportUser(ConnectionObject, QuellBenutzer)
                    Else
                        InitDataBase_CreateAdmin(ConnectionObject)
                    End If

                    lblProgress.Text = ""
                    lblProgress.Refresh()
                    If Me.chkUseUserSQLFromDataBase.Checked Then
                        Zaehler += 1
                        lstResults.Items.Add("Phase " & Zaehler & ": Benutzer-SQLs werden übernommen")
                        lstResults.Refresh()
                        Application.DoEvents()
                        If QuellBenutzerSQLs Is Nothing Then QuellBenutzerSQLs = QuellBenutzerSQLsLaden()
                        InitDataBase_ImportUserSQLs(ConnectionObject, QuellBenutzerSQLs)
                    End If

                    lblProgress.Text = ""
                    lblProgress.Refresh()
                    If Me.chkUseUserQuerysFromDataBase.Checked Then
                        Zaehler += 1
                        lstResults.Items.Add("Phase " & Zaehler & ": Gespeicherte Abfragen werden übernommen")
                        lstResults.Refresh()
                        Application.DoEvents()
                        ' A separate flag is used here, so a Nothing result is loaded only once
                        ' and then passed on as is.
                        If Not QuellAbfragenGeladen Then
                            QuellAbfragen = QuellAbfragenLaden()
                            QuellAbfragenGeladen = True
                        End If
                        InitDataBase_ImportUserQuerys(ConnectionObject, QuellAbfragen)
                    End If

                    lblProgress.Text = ""
                    lblProgress.Refresh()
                Finally
                    ' Closes the connection and clears the variable so the next iteration starts
                    ' without a connection.
                    _App.NetObjects.Access.CloseConnection(ConnectionObject, True)
                    ConnectionObject = Nothing
                End Try
            Next

            '-----------------------------------------------------------------------------------------------------------------------
            'Sämtliche Verzeichnisse für Bilder und Dokumente leeren
            If chkClearDokumentsDataBase.Checked Then
                For Each kvp In _DocumentPaths
                    Pfade.Add(kvp)
                Next
            End If
            If chkClearDokuments.Checked Then
                SourceServer = _App.Parameter.PicturePath.Value
                If Directory.Exists(SourceServer.Trim()) Then
                    ' The picture path is added only if it exists and Contains does not already
                    ' find it among the collected paths.
                    If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.Contains(Pfade, SourceServer.Trim(), True) Then Pfade.Add(SourceServer.Trim())
                End If
            End If

            If Pfade.Count > 0 Then
                Zaehler += 1
                ' Only the wording depends on the count: one directory or several.
                Select Case Pfade.Count
                    Case 1
                        lstResults.Items.Add("Phase " & Zaehler & ": Verzeichnis für Bilder und Dokumente wird geleert")
                    Case Else
                        lstResults.Items.Add("Phase " & Zaehler & ": Verzeichnisse für Bilder und Dokumente werden geleert")
                End Select
                lstResults.Refresh()
                Application.DoEvents()
                InitDataBase_ClearDocuments(Pfade)
            End If

            lblProgress.Text = ""
            lblProgress.Refresh()

            lstResults.Items.Add("Verarbeitung beendet")
        Finally
            ' Restores progress display, navigation flags, button, flag and cursor whether the run
            ' finished, stopped early or threw.
            FortschrittLeeren()
            Me.Page_Result.AllowBack = AllowBack
            Me.Page_Result.AllowCancel = AllowCancel
            Me.Page_Result.AllowFinish = AllowFinish
            Me.cmdInitDataBase.Enabled = True
            _InitialisierungLaeuft = False
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Application.DoEvents lets close requests through during the run, so closing is refused until
    ''' _InitialisierungLaeuft is reset.
    ''' </summary>
    Private Sub frmAssiInitDataBase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        '-------------------------------------------------------------------------------------------------
        'Während der Initialisierung darf nicht abgebrochen werden.
        If _InitialisierungLaeuft Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Finishing the wizard closes the form with DialogResult.OK.
    ''' </summary>
    Private Sub WizardControl_Finish(sender As Object, e As EventArgs) Handles WizardControl.Finish
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Re-evaluates the form's dependent state whenever txtDataBase changes.
    ''' </summary>
    Private Sub txtDataBase_ValueChanged(Sender As Object) Handles txtDataBase.ValueChanged
        RefreshProperties()
    End Sub

    ''' <summary>
    ''' One source user as returned by QuellBenutzerLaden and passed to InitDataBase_ImportUser: a
    ''' GUID string, the integer IDUserAlt and the clsUser object.
    ''' </summary>
    Private Class clsQuellBenutzer
        Public GUID_User As String
        Public IDUserAlt As Integer
        Public User As clsUser
    End Class

End Class
End Namespace
