' Prepares and supports the wizard that initializes MultiBaseCS databases. Init runs first: it
' labels the pages and fills lstDataBases with candidate connection strings, taken from the INI
' file and from the local SQL Server instance "MultiBaseCS". It then restores the option
' checkboxes from stored form settings. AngehakteDatenbanken later yields the ticked items,
' RefreshProperties shows row counts and the picture path for the database in txtDataBase, and the
' progress helpers switch between bar and marquee. IstGeoeffneteDatenbank compares a
' server/database key from DatenbankKennung with the open database's key, cached in
' _KennungGeoeffneteDatenbank, so the open database is recognised even under a differently written
' connection string.
Imports System.ServiceProcess
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraWizard
Imports Microsoft.SqlServer.Management.Common
Imports Microsoft.SqlServer.Management.Smo

Namespace DevEx
Partial Public Class frmAssiInitDataBase
    Inherits frmBase


#Region "Private Sub- und Function-Prozeduren"

    ''' <summary>
    ''' Builds the candidate list in a fixed order, INI entries first and server databases second,
    ''' so the first server Catch can remove only the server items by count. Any candidate equal to
    ''' the open database's connection string is skipped, so the database in use is not offered for
    ''' initialization.
    ''' </summary>
    Private Sub Init()
        Dim tServerDB As Server
        Dim tDB As Database

        ' Despite its name, this only records whether enumerating the local server succeeded; it
        ' decides whether the second login is tried.
        Dim DieKopiereDatenbankExistiert As Boolean = False
        Dim EinsatzDatenbankExistiert As Boolean = False
        ' Starts True so that Running, StartPending and ContinuePending all count as running; only
        ' the states listed in the Select Case below clear it.
        Dim ServiceLaeuft As Boolean = True
        Dim ServiceName As String = ""

        Page_SelectDataBase.Text = "Datenbanken auswählen"
        Page_SummaryDB.Text = "Datenbanken überprüfen"
        Page_Optionen.Text = "Optionen festlegen"
        Page_Result.Text = "Ergebnis"
        Page_Summary.Text = "Arbeitsumfang prüfen"

        Page_SelectDataBase.DescriptionText = "Legen Sie hier fest, welche Datenbanken Sie initialisieren möchten."
        Page_SummaryDB.DescriptionText = "Prüfen Sie hier, dass die Datenbanken keine benötigten Daten mehr enthalten."
        Page_Optionen.DescriptionText = "Legen Sie hier weitere Optionen für das Initialisieren der Datenbanken fest."
        Page_Summary.DescriptionText = "Prüfen Sie den Arbeitsumfang für das Initialisieren der Datenbanken."
        Page_Result.DescriptionText = "MultiBaseCS Datenbanken initialisieren"

        grpSelectDataBase.Text = "Zu initialisierende Datenbanken festlegen"
        grpSummaryDB.Text = "Eigenschaften der zu initialisierenden Datenbanken"
        grpOptionen.Text = "Weitere Optionen"
        grpSummary.Text = "Arbeitsumfang"
        grpResult.Text = "Ergebnis"

        lblProgress.Text = ""


        ' Zurzeit angemeldete Datenbanken in Liste übertragen

        If _App.Version.INIFileData.ConnectionStrings.Count > 0 Then
            ' The list is cleared only when the INI file has connection strings; otherwise
            ' existing items stay.
            With lstDataBases
                .Items.Clear()
                For Each sKey As String In _App.Version.INIFileData.ConnectionStrings.Keys
                    ' Entries with an empty connection string or an empty key are ignored instead
                    ' of being shown as unusable rows.
                    If _App.Version.INIFileData.ConnectionStrings.Item(sKey).ConnectionString.Trim = "" Then
                        Continue For
                    End If

                    If sKey.Trim = "" Then
                        Continue For
                    End If

                    ' This text comparison, trimmed and case-insensitive, catches identical
                    ' strings; the IsCnnStringEqual check below also catches strings that differ
                    ' only in form.
                    If _App.Version.INIFileData.ConnectionStrings.Item(sKey).ConnectionString.Trim.ToLower = _App.Database.ConnectionString.Trim.ToLower Then
                        Continue For
                    End If

                    ' The item's value is the raw connection string, which later code reads back
                    ' with CStr(i.Value); the user sees the key, e.g. key "Archiv" becomes "Archiv
                    ' (INI-Datei)".
                    Dim i As New CheckedListBoxItem(_App.Version.INIFileData.ConnectionStrings.Item(sKey).ConnectionString)
                    i.Description = sKey & " (INI-Datei)"

                    If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                    .Items.Add(i)
                Next
            End With
        End If

        ' Suchen, ob lokaler Server Dienst installiert ist
        Dim sc() As ServiceController
        ' With an empty array the loop finds nothing, EinsatzDatenbankExistiert stays False and
        ' the whole server section is skipped.
        Try : sc = ServiceController.GetServices : Catch ex As NotImplementedException : sc = {} : End Try ' Mono on Linux lists no Windows services.

        For Each scTemp As ServiceController In sc
            ' Matches on the display name, trimmed and case-insensitive, but keeps the technical
            ' ServiceName because StartService below is called with that name.
            If scTemp.DisplayName.Trim.ToUpper = "SQL Server (MultiBaseCS)".Trim.ToUpper Then
                ServiceName = scTemp.ServiceName
                EinsatzDatenbankExistiert = True

                ' Paused and pending states are grouped with Stopped, so the user is also asked to
                ' start a paused or stopping service.
                Select Case scTemp.Status
                    Case ServiceControllerStatus.Stopped,
                            ServiceControllerStatus.StopPending,
                            ServiceControllerStatus.Paused,
                            ServiceControllerStatus.PausePending
                        ServiceLaeuft = False

                End Select

                ' Only the first matching service is considered.
                Exit For
            End If
        Next

        ' Serverdatenbank anmelden (falls die Server-Instanz des SQL Servers "MultiBaseCS" aktiv ist)

        If EinsatzDatenbankExistiert Then

            ' The outcome of StartService is not checked; if the instance is still unavailable,
            ' the connection attempts below fail inside their Try blocks and only INI entries
            ' remain.
            If Not ServiceLaeuft Then
                If clsTaskDialog.ZeigeMeldung(Nothing, "SQL-Server-Dienst läuft nicht", "Der Dienst «SQL Server (MultiBaseCS)» wird derzeit nicht ausgeführt." & vbNewLine & vbNewLine & "Möchten Sie, dass MultiBaseCS versucht, den Dienst zu starten?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    clsGlobalFunctions.StartService(ServiceName)
                End If
            End If


            Dim Cnn As ConnectionSettings
            ' Number of INI items before any server item is added; the first Catch trims the list
            ' back to this count, so a half-finished enumeration leaves no server entries before
            ' the second attempt collects them again.
            Dim AnzahlVorServer As Integer = lstDataBases.Items.Count

            ' Versuch mit SQL-Login sa (Programm läuft mit Administratorrechten, da eine Datenbankversion mit Suffix vorhanden ist

            Try
                ' An SMO Server object does not connect when constructed; the connection and any
                ' login failure happen when Databases is first enumerated, which is inside this
                ' Try.
                tServerDB = New Server(System.Environment.MachineName & "\MultiBaseCS")

                With tServerDB
                    Cnn = .ConnectionContext
                    Cnn.LoginSecure = False
                    ' Applikationsrolle und Server-Rolle benötigen den gleichen Namen
                    Cnn.Login = "sa"
                    Cnn.Password = "PASSWORD_PLACEHOLDER"
                End With

                ' Only accessible databases with a non-empty name that contain a table named
                ' MultiBaseCS are offered; every other database on the instance is ignored.
                For Each tDB In tServerDB.Databases
                    If Not tDB.IsAccessible Then Continue For

                    If tDB.Name.Trim = "" Then Continue For

                    ' prüfen, ob es sich um eine Datenbank für MultiBaseCS handelt
                    If Not tDB.Tables.Contains("MultiBaseCS") Then
                        Continue For
                    End If

                    ' All three branches build the same connection string, with the database name
                    ' as Initial Catalog, and differ only in the description; the Home and
                    ' BirdBase-Beringer labels need both the marker table and the exact database
                    ' name.
                    If tDB.Tables.Contains("MultiBaseCS_Home") And tDB.Name.Trim = "MultiBaseCS_Home" Then
                        Dim i As New CheckedListBoxItem("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & tDB.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                        i.Description = "MultiBaseCS Home-Datenbank (Lokaler SQL-Server)"
                        If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                        lstDataBases.Items.Add(i)
                    ElseIf tDB.Tables.Contains("MultiBaseCS_BirdBaseBeringer") And tDB.Name.Trim = "MultiBaseCS_BirdBaseBeringer" Then
                        Dim i As New CheckedListBoxItem("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & tDB.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                        i.Description = "MultiBaseCS BirdBase-Beringer-Datenbank (Lokaler SQL-Server)"
                        If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                        lstDataBases.Items.Add(i)
                    Else
                        ' Any other MultiBaseCS database is labelled with its name, e.g.
                        ' "Kartierung" becomes "Kartierung (Lokaler SQL-Server)".
                        Dim i As New CheckedListBoxItem("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & tDB.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                        i.Description = tDB.Name & " (Lokaler SQL-Server)"
                        If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                        lstDataBases.Items.Add(i)
                    End If
                Next

                ' Reached only when the whole enumeration ran without an exception, which
                ' suppresses the second attempt.
                DieKopiereDatenbankExistiert = True
            Catch ex As Exception
                ' Removes items from the end until the count is back to AnzahlVorServer.
                Do While lstDataBases.Items.Count > AnzahlVorServer
                    lstDataBases.Items.RemoveAt(lstDataBases.Items.Count - 1)
                Loop
            End Try

            ' Versuch mit SQL-Login MultiBaseCS_HomeUser (Programm wird mit Standardrechten gestartetm, da keine Versionsnummer in der .ini vorhanden ist

            If Not DieKopiereDatenbankExistiert Then
                ' Made only after the first login failed; databases are collected by the same
                ' rules as in the first attempt.
                Try
                    tServerDB = New Server(System.Environment.MachineName & "\MultiBaseCS")

                    With tServerDB
                        Cnn = .ConnectionContext
                        Cnn.LoginSecure = False
                        ' Applikationsrolle ist nicht mehr Server-Rolle
                        Cnn.Login = "MultiBaseCS_HomeUser"
                        Cnn.Password = "PASSWORD_PLACEHOLDER"
                    End With

                    For Each tDB In tServerDB.Databases
                        If Not tDB.IsAccessible Then Continue For

                        If tDB.Name.Trim = "" Then Continue For

                        ' prüfen, ob es sich um eine Datenbank für MultiBaseCS handelt
                        If Not tDB.Tables.Contains("MultiBaseCS") Then
                            Continue For
                        End If

                        If tDB.Tables.Contains("MultiBaseCS_Home") And tDB.Name.Trim = "MultiBaseCS_Home" Then
                            Dim i As New CheckedListBoxItem("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & tDB.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                            i.Description = "MultiBaseCS Home-Datenbank (Lokaler SQL-Server)"
                            If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                            lstDataBases.Items.Add(i)
                        ElseIf tDB.Tables.Contains("MultiBaseCS_BirdBaseBeringer") And tDB.Name.Trim = "MultiBaseCS_BirdBaseBeringer" Then
                            Dim i As New CheckedListBoxItem("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & tDB.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                            i.Description = "MultiBaseCS BirdBase-Beringer-Datenbank (Lokaler SQL-Server)"
                            If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                            lstDataBases.Items.Add(i)
                        Else
                            Dim i As New CheckedListBoxItem("Provider=SQLOLEDB.1;Password=PASSWORD_PLACEHOLDER;User ID=MultiBaseCS_HomeUser;Initial Catalog=" & tDB.Name.Trim & ";Data Source=Localhost\MultiBaseCS")

                            i.Description = tDB.Name & " (Lokaler SQL-Server)"
                            If _App.NetObjects.Access.IsCnnStringEqual(CStr(i.Value), _App.Database.ConnectionString) Then Continue For

                            lstDataBases.Items.Add(i)
                        End If

                    Next

                    ' Set only when this enumeration completes.
                    DieKopiereDatenbankExistiert = True
                Catch ex As Exception
                End Try
            End If

        End If

        ' Each option is restored from a string stored per application, form and key; the default
        ' "0" converts with CBool to False, so without stored settings every option starts
        ' unchecked and the file path starts empty.
        chkAktivateUserManagement.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "AktivateUserManagement", "0"))
        chkUseUserFromDataBase.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserFromDataBase", "0"))
        chkUseUserSQLFromDataBase.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserSQLFromDataBase", "0"))
        chkUseUserQuerysFromDataBase.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "UseUserQuerysFromDataBase", "0"))
        chkClearDokuments.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokuments", "0"))
        chkClearDokumentsDataBase.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ClearDokumentsDataBase", "0"))
        chkImportStammdatenFromFile.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ImportStammdatenFromFile", "0"))
        txtStammdatenFile.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "StammdatenFile", "")
    End Sub

    ''' <summary>
    ''' Closes the wizard with DialogResult.Cancel so the caller can tell it was aborted.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()
    End Sub


    ''' <summary>
    ''' Returns the ticked items in list order, or an empty list when none are ticked; items in the
    ''' Indeterminate state are not included.
    ''' </summary>
    Private Function AngehakteDatenbanken() As List(Of CheckedListBoxItem)
        AngehakteDatenbanken = New List(Of CheckedListBoxItem)

        For i As Integer = 0 To lstDataBases.Items.Count - 1
            If Not lstDataBases.Items(i).CheckState = CheckState.Checked Then Continue For

            AngehakteDatenbanken.Add(lstDataBases.Items(i))
        Next
    End Function

    ''' <summary>
    ''' Shows exactly one of the two progress displays: True shows the marquee and hides the bar,
    ''' False does the reverse.
    ''' </summary>
    Private Sub MarqueeAnzeigen(ByVal Laufend As Boolean)
        itemProgress.Visibility = If(Laufend, LayoutVisibility.Never, LayoutVisibility.Always)
        itemProgressMarquee.Visibility = If(Laufend, LayoutVisibility.Always, LayoutVisibility.Never)
    End Sub

    ''' <summary>
    ''' Resets to the bar at its minimum with empty text; Refresh repaints the label at once instead
    ''' of waiting for the next paint.
    ''' </summary>
    Private Sub FortschrittLeeren()
        MarqueeAnzeigen(False)

        Progress.Position = Progress.Properties.Minimum
        lblProgress.Text = ""
        lblProgress.Refresh()
    End Sub

    ''' <summary>
    ''' Builds an upper-case key naming server and database, e.g. SQL Server "PC1\MULTIBASECS" with
    ''' database "MultiBaseCS_Home" gives "PC1\MULTIBASECS|MULTIBASECS_HOME". It returns "" for no
    ''' connection, an unhandled DBMS or any query error, and callers treat "" as unknown, never as
    ''' a match.
    ''' </summary>
    Private Function DatenbankKennung(ByVal oCnn As Object, Optional ByVal Transaction As Object = Nothing) As String
        If oCnn Is Nothing Then Return ""

        Dim Sql As String
        Select Case _App.NetObjects.Access.DBMS(oCnn)
            Case eDBMS.eSQLServer
                ' @@SERVERNAME is cast so the concatenation with the N'|' literal happens in
                ' NVARCHAR.
                Sql = "SELECT CAST(@@SERVERNAME AS NVARCHAR(256)) + N'|' + DB_NAME()"
            Case eDBMS.eOracle
                Sql = "SELECT SYS_CONTEXT('USERENV','DB_NAME') || '|' || SYS_CONTEXT('USERENV','CURRENT_SCHEMA') FROM DUAL"
            Case eDBMS.ePostGreSQL
                ' The PostgreSQL key also carries address and port; inet_server_addr() is null on
                ' Unix-socket connections, hence the 'lokal' substitute.
                Sql = "SELECT COALESCE(CAST(inet_server_addr() AS TEXT), 'lokal') || ':' || CAST(inet_server_port() AS TEXT) || '|' || current_database() || '|' || current_schema()"
            Case Else
                Return ""
        End Select

        ' The optional Transaction is passed on so the query can run on a connection that has an
        ' open transaction.
        Try
            ' Trim hinzugefügt 09.06.2019
            DatenbankKennung = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.ExecuteScalar(oCnn, Sql, 30, Transaction, False), "")).Trim.ToUpper
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' True only when both keys could be read and are equal; any failure yields False, so an
    ''' unreadable database is never taken for the open one.
    ''' </summary>
    Private Function IstGeoeffneteDatenbank(ByVal oCnn As Object) As Boolean
        ' The open database's key is computed once per form and cached, with Nothing meaning not
        ' yet computed; a failed lookup caches "", is not retried, and every later call then
        ' returns False.
        If _KennungGeoeffneteDatenbank Is Nothing Then
            _KennungGeoeffneteDatenbank = DatenbankKennung(_App.Database.OLEDBConnection, _App.Database.OLEDBTransaction)
        End If
        If _KennungGeoeffneteDatenbank = "" Then Return False

        Dim KennungNeueDatenbank As String = DatenbankKennung(oCnn, Nothing)
        If KennungNeueDatenbank = "" Then Return False

        Return KennungNeueDatenbank = _KennungGeoeffneteDatenbank
    End Function

    ''' <summary>
    ''' Fills the property grid for the connection string in txtDataBase with row counts of the main
    ''' tables and the configured picture directory; it does nothing if the field is empty or the
    ''' connection cannot be opened.
    ''' </summary>
    Private Sub RefreshProperties()
        Dim sPfad As String = ""
        Dim RecProperties As New clsPropertiesDataTable

        If txtDataBase.Value = "" Then Exit Sub


        Dim oCnn As Object = _App.NetObjects.Access.ConnectDataBase_ConnectionString(txtDataBase.Value, False)
        If oCnn Is Nothing Then Exit Sub

        ' If any count fails, the exception leaves this method after the Finally has closed the
        ' connection, and the grid is not rebound.
        Try
            RecProperties.AddItem("Anzahl Beobachtungen", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblDaten", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Beobachtungen (im Papierkorb)", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblTrash", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Zusatzfelder", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblDetails", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Orte und Gebiete", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Ortsdetails", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblGeometrieDetails", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl FFH-Bewertungen (Arten)", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblFFHBewertung", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl FFH-Bewertungen (LRT)", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblFFHLRTBewertung", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Atlanten", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblAtlas", "", _App.Database.CommandTimeOut, Nothing, False)))

            RecProperties.AddItem("Anzahl Beobachter", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblBeobachter", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Herkünfte", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblHerkunft", "", _App.Database.CommandTimeOut, Nothing, False)))
            RecProperties.AddItem("Anzahl Sammlungen", clsGlobalFunctions.FormatTausendertrennzeichen(_App.NetObjects.Access.DCount(oCnn, "*", "tblSammlung", "", _App.Database.CommandTimeOut, Nothing, False)))

            sPfad = ""
            ' The picture path is read only if tblParameter and its Wert column exist; otherwise
            ' sPfad stays empty and the placeholder text below is shown.
            If _App.NetObjects.Access.ExistTable(oCnn, "tblParameter", Nothing, False) Then
                If _App.NetObjects.Access.ExistField(oCnn, "tblParameter", "Wert", Nothing) Then
                    sPfad = CStr(clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(oCnn, "Wert", "tblParameter", "ID_Parameter=" & eParameter.PicturePath, 30, Nothing, True), ""))
                End If
            End If

            If sPfad.Trim = "" Then sPfad = "[kein Bilderverzeichnis in der Datenbank konfiguriert]"

            RecProperties.AddItem("Bilderverzeichnis", sPfad)
        Finally
            ' Closes the connection opened above on every path, including a failed count.
            _App.NetObjects.Access.CloseConnection(oCnn, True)
        End Try

        GridGrouping.ListItemSize = _App.Optionen.ViewSettings.ListItemSize
        GridGrouping.ListItemFont = _App.Optionen.ViewSettings.ListItemFont
        GridGrouping.SetDataSource(RecProperties.DataTable, True, True)
        ' Column 0 gets a fixed width of 200, column 1 a fill weight of 100, so the value column
        ' takes the remaining width.
        GridGrouping.SpalteBreiteFest(GridGrouping.SpaltenNamenAlle(0)) = 200
        GridGrouping.SpalteFuellgewicht(GridGrouping.SpaltenNamenAlle(1)) = 100

        GridGrouping.BildlaufWaagerecht = GridEx.eBildlauf.BeiBedarf
        GridGrouping.BildlaufSenkrecht = GridEx.eBildlauf.BeiBedarf
    End Sub

#End Region

End Class
End Namespace
