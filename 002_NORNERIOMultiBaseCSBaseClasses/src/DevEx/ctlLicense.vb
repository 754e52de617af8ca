Imports System.Web
Imports DevExpress.XtraBars.Docking2010
Imports DevExpress.XtraEditors.ButtonPanel
Imports DevExpress.XtraEditors.ButtonsPanelControl
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx.GridEx
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.XtraLayout

Namespace DevEx
''' <summary>
''' Options-Steuerelement (UserControl) zur Darstellung von Informtionen zur aktuellen Produktlizenz
''' </summary>
Public Class ctlLicense

    Inherits ctlOptionsseite

    ''' <summary>
    ''' Schaltfläche zum erneuten Aufruf der Funktion zum Abgleichen der Lizenzdaten
    ''' </summary>
    Private _cmdRefresh As GroupBoxButton = Nothing '0.2.5.46b

#Region " Windows Designer Generated Code "

    ''' <summary>
    ''' Initialisiert ein neues Options-Steuerelement
    ''' </summary>
    Public Sub New()
        ' The parameterless constructor sets no application and creates no header button.
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.  
        InitializeComponent()

        'Fügen Sie nach dem InitializeComponent()-Aufruf Initialisierungen hinzu.

    End Sub

#End Region

#Region " Eigenschaften "

    ''' <summary>
    ''' Eindeutiger Titel, der die Einstellung oder Funktion beschreibt
    ''' </summary>
    Public Overrides ReadOnly Property Titel() As String
        Get
            Return "Lizenzinformationen"
        End Get
    End Property

    ''' <summary>
    ''' Symbol, das die Einstellung oder Funktion beschreibt
    ''' </summary>
    Public Overrides ReadOnly Property Symbol() As eIcons32
        Get
            Return eIcons32.Lizenz
        End Get
    End Property

    ''' <summary>
    ''' Kontextsensitives Hilfekapitel
    ''' </summary>
    Public Overrides ReadOnly Property Hilfekapitel() As clsEnums.eHelpContext
        Get
            Return clsEnums.eHelpContext.Optionen_Lizenzinformationen
        End Get
    End Property

    ''' <summary>
    ''' Gibt an, ob beim Zuweisen der ListSource das Laden der Daten des Optionen-Steuerelementes gleich erfolgen soll (Standard = False)
    ''' </summary>
    Protected Overrides ReadOnly Property LaedtBeimZuweisen() As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region " Konstruktoren "

    ''' <summary>
    ''' Initialisiert ein neues Options-Steuerelement für die übergebene Anwendung
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Die Anwendung wird bei der Erstellung des Steuerelementes als Argument übergeben.
        Me.Application = Application
        '17.01.2024 als Kopfschaltfläche rechts
        Call ErzeugeKopfschaltflaeche() '0.2.5.46b

    End Sub

    ''' <summary>
    ''' erzeugt und fügt die Kopfschaltfläche erneutes Einlesen der Lizenzdaten hinzu
    ''' </summary>
    Private Sub ErzeugeKopfschaltflaeche() '0.2.5.46b
        ' Without an application the header button is never created, so the group keeps only the
        ' header buttons from the designer and no refresh is offered.
        If (App Is Nothing) Then Return

        Me._cmdRefresh = New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton()
        With Me._cmdRefresh
            .Caption = "Lizenzdaten neu abrufen"
            .UseCaption = False
            .UseImage = True
            .Visible = True
            .ImageOptions.Image = Me.App.NetObjects.RessourcenFiles.GetImage(eIcons16.Neu_V2017_Grau) '17.01.2024 statdessen Refresh (16x16)
        End With

        ' Clearing first leaves the refresh button as the only custom header button. Only the
        ' constructor calls this method, so the click handler is attached once. A second call
        ' would attach it again and run the refresh twice per click.
        Me.grpGitter.CustomHeaderButtons.Clear()
        Me.grpGitter.CustomHeaderButtons.Add(Me._cmdRefresh)
        'Ausführung nach dem Klicken
        AddHandler Me.grpGitter.CustomButtonClick, AddressOf Me.HeaderButton_Click
    End Sub

    ''' <summary>
    ''' Aktion beim Klicken auf die Kopfschaltfläche
    ''' </summary>
    Private Sub HeaderButton_Click(sender As Object, e As BaseButtonEventArgs)
        ' CustomButtonClick fires for every custom header button of the group, so the refresh runs
        ' only when the clicked button is this exact instance.
        If (e.Button Is Me._cmdRefresh) Then
            ' True forces a full resync with the licence server, unlike LoadData, which only
            ' checks and refetches on failure.
            Me.RefreshData(True)
        End If
    End Sub

#End Region

#Region " Methoden "

    ''' <summary>
    ''' lädt die Daten der Lizenz in die Infotabelle (Löschen aller Zeilen und neu Einlesen)
    ''' </summary>
    Public Overrides Sub LoadData()

        ' Normal loading does not resync. The server is contacted only if the stored licence data
        ' fails its check.
        Me.RefreshData(False)

    End Sub

    ''' <summary>
    ''' lädt die Daten der Lizenz in die Infotabelle (Löschen aller Zeilen und neu Einlesen)
    ''' </summary>
    ''' <param name="ResyncData">Sollen die Lizenzdaten mit dem Lizenzserver abgeglichen werden?</param>
    Public Sub RefreshData(ResyncData As Boolean) '0.2.5.46b
        ' Without an application nothing is synchronised or loaded, and the grid keeps its
        ' previous contents.
        If (App Is Nothing) Then Return

        'ggf. neu synchronisieren
        If (App.Version.AppType = clsEnums.eAppType.Server) Then 'nur bei Serverversion
            ' Synchronisation needs all of these: a non-blank connection string, a checked
            ' connection and a valid licence GUID. If any is missing, the sync is skipped without
            ' a message and the table is still built from the current data.
            With App.License_DataBase
                If (.ConnectionString.Trim <> "") Then 'mindestens eine Verbindung ist konfiguriert
                    If (.ConnectionChecked = True) Then 'die Verbindung zur Lizenzdatenbank ist O.K.
                        If (clsGlobalFunctions.IsGUID(.GUID_License) = True) Then
                            ' The proxy is set before any server call, so that import and update
                            ' both go through it.
                            If App.Proxy.IsConfigured Then
                                .SetProxyProperties(App.Proxy.Proxy)
                            End If
                            ' The order matters: the licence is imported to the server under its
                            ' GUID first, and only then are the data pulled back.
                            If (ResyncData) Then
                                'Aktualisieren der Lizenzdaten vom Lizenzserver
                                .ImportLicenseDataToServer(.GUID_License)
                                .UpdateLicenseDataFromServer()
                            End If
                            ' If the first check fails, the data are fetched once more and checked
                            ' again. The result of the second check is not evaluated here; the
                            ' outcome appears later as the licence status row from
                            ' LastLicenseCheckError. With ResyncData set and a failed check, the
                            ' server update runs twice.
                            If (Not .CheckLicenseData) Then
                                'Lizenzdaten neu abrufen und nochmals überprüfen
                                .UpdateLicenseDataFromServer()
                                .CheckLicenseData()
                            End If
                        End If
                    End If
                End If
            End With
        End If

        'Setzen der Eigenschaften der Anwendung mit Daten aus der Lizenz
        '31.08.2023 in Standard ausgelagert
        App.SetDataFromLicense()

        ' GetDataTable reads the application's licence properties, so it has to run after
        ' SetDataFromLicense, or it would show the values from before the sync.
        Dim dt As DataTable = Me.GetDataTable()
        With Me.DataGridView
            .BreiteAusfuellen = eBreiteAusfuellen.Immer
            .IsReadOnly = True
            .IsCanEditCell = False
            .AllowDrop = False

            'die folgenden Einstellungen bewirken, daß die Darstellung unabhängig von der Benutzereingabe ist
            .AllowUserResizeRows = False
            .AllowUserResizeColumns = False
            .ShowRowHeaders = False 'Fußangabe nach Datenzeilen entfernen (unschön)
            .BildlaufSenkrecht = eBildlauf.Immer 'die Scrollleiste immer anzeigen, damit die Darstellung bei der ganzen Lizenzliste gleich aussieht.
            .BildlaufWaagerecht = eBildlauf.Aus

            .ListItemSize = App.Optionen.ViewSettings.ListItemSize
            .ListItemFont = App.Optionen.ViewSettings.ListItemFont

            ' The column names used by the sorting settings below must match the column names
            ' created in GetDataTable.
            .SetDataSource(dt, False, False) 'Initialisierung der Gitterdarstellung und nicht sichtbare DataGridView zuweisen

            'Sortierung 0.2.4.0c der Einzelspalten (Value=False, da Sortierung ohne Änderung bestehen bleiben soll 14.04.2008)
            .SpalteSortierenErlaubt("Beschreibung") = False 'Sortiermöglichkeit deaktivieren
            ' Sorting is turned off so the rows keep the order in which GetDataTable adds them.
            .SpalteSortierenErlaubt("Wert") = False 'Sortiermöglichkeit deaktivieren

            'Breite der einzelnen Spalten verteilen auf zwei Spalten: 55% zu 45%
            .BreitenVerteilen(New Integer() {55, 45})

            .Visible = True
            ' Clears the selection so no row appears highlighted after each reload.
            .AuswahlLeeren()
        End With
    End Sub

    ''' <summary>
    ''' erzeuge die Zeilen mit Lizenzinformationen zur Accountlizenz:
    ''' <list type="bullet">
    ''' <item>Lizenz gültig bis (Monat/Jahr) = [ValidMonth]/[ValidYear]</item>
    ''' <item>letzte O-Prüfung der Lizenz = [LetzteOnlinepruefung]</item>
    ''' <item>ohne Internet nutzbar bis = [OfflineNutzbarBis]</item>
    ''' </list>
    ''' </summary>
    ''' <param name="oDataTable">anzupassende datatable</param>
    ''' <param name="cFeld">Name des Felds für die Lizenzeigenschaft in der Gitterdatatable</param>
    ''' <param name="cWert">Name des Felds für den Lizenzwert in der Gitterdatatable</param>
    Private Sub ZeilenKontolizenz(ByVal oDataTable As DataTable, ByVal cFeld As String, ByVal cWert As String)

        ' Always adds exactly three rows. A value that is unknown stays an empty string, so the
        ' rows are never missing.
        Dim oDataRow As DataRow
        Dim cMonatUndJahr As String = ""
        Dim cLetzteOnlinepruefung As String = ""
        Dim cOfflineNutzbarBis As String = ""

        With Me.App.License_Account
            ' Unlimited takes priority over any stored year. A year of zero or less leaves the
            ' value empty. ValidMonth 3 is padded to "03" and followed by a slash and the year.
            If (.IsUnlimited) Then
                cMonatUndJahr = "unbegrenzt"
            ElseIf (.ValidYear > 0) Then
                cMonatUndJahr = .ValidMonth.ToString("D2") & "/" & .ValidYear
            End If
            ' Without a recorded online check both dates stay empty, even if an offline limit is
            ' set.
            If (.LetzteOnlinepruefung <> Nothing) Then
                ' The fixed pattern gives the same day.month.year display whatever the current
                ' culture is.
                cLetzteOnlinepruefung = .LetzteOnlinepruefung.ToString("dd.MM.yyyy")
                cOfflineNutzbarBis = .OfflineNutzbarBis.ToString("dd.MM.yyyy")
            End If
        End With

        'Lizenzinformationen
        oDataRow = oDataTable.Rows.Add()
        oDataRow(cFeld) = "Lizenz gültig bis (Monat/Jahr)"
        oDataRow(cWert) = cMonatUndJahr

        oDataRow = oDataTable.Rows.Add()
        oDataRow(cFeld) = "Letzte Online-Prüfung der Lizenz"
        oDataRow(cWert) = cLetzteOnlinepruefung

        oDataRow = oDataTable.Rows.Add()
        oDataRow(cFeld) = "Ohne Internetverbindung nutzbar bis"
        oDataRow(cWert) = cOfflineNutzbarBis

    End Sub

    ''' <summary>
    ''' baut die Spaltenstruktur für die Angaben der Lizenz und belegt die Tabellenzeilen dazu
    ''' </summary>
    Private Function GetDataTable() As DataTable

        ' Both columns hold strings, so numbers assigned later, such as licence counts, are stored
        ' as their text.
        Dim dt As New DataTable

        Dim dc As DataColumn = Nothing
        Dim dr As DataRow = Nothing
        Dim cOwner As String = "" '16.02.2011
        Dim nOwner As Integer = 0 '14.11.2008
        Dim nAccounts As Integer = 0 '14.11.2008
        Dim nFree As Integer = 0 '14.11.2008

        '30.08.2023 DataTable als Liste bauen und später binden
        dc = New DataColumn("Beschreibung", Type.GetType("System.String"))
        dt.Columns.Add(dc)
        dc = New DataColumn("Wert", Type.GetType("System.String"))
        dt.Columns.Add(dc)

        ' An application type other than Home, Professional or Server returns the two columns with
        ' no rows.
        Select Case App.Version.AppType
            Case clsEnums.eAppType.Home
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Programm-Edition"
                    .Item("Wert") = "MultiBaseCS Home"
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Produkt-Version"
                    .Item("Wert") = App.Version.Version
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Architektur"
                    .Item("Wert") = Me.GetArchitektur
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Laufzeitumgebung"
                    .Item("Wert") = Me.GetLaufzeitumgebung
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Benutzerkonto"
                    .Item("Wert") = App.License_Account.Username
                End With

                'Lizenzinformationen
                Call Me.ZeilenKontolizenz(dt, "Beschreibung", "Wert")

            Case clsEnums.eAppType.Professional
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Programm-Edition"
                    .Item("Wert") = "MultiBaseCS Professional"
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Produkt-Version"
                    .Item("Wert") = App.Version.Version
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Architektur"
                    .Item("Wert") = Me.GetArchitektur
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Laufzeitumgebung"
                    .Item("Wert") = Me.GetLaufzeitumgebung
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Benutzerkonto"
                    .Item("Wert") = App.License_Account.Username
                End With

                'Lizenzinformationen
                Call Me.ZeilenKontolizenz(dt, "Beschreibung", "Wert")


            Case clsEnums.eAppType.Server
                'Allgemeine Informationen
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Programm-Edition"
                    .Item("Wert") = "MultiBaseCS Server"
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Produkt-Version"
                    .Item("Wert") = App.Version.Version
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Architektur"
                    .Item("Wert") = Me.GetArchitektur
                End With

                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Laufzeitumgebung"
                    .Item("Wert") = Me.GetLaufzeitumgebung
                End With

                Dim cLizenzQuelle As String
                ' A non-blank default licence connection in the INI file means the INI file is the
                ' source. In every other case the Windows registry is reported.
                If (Me.App.Version.INIFileData.Default_ConnectionString_License.Trim <> "") Then
                    cLizenzQuelle = "INI-Datei: " & App.Version.INIFile
                Else
                    cLizenzQuelle = $"Windows-Registry" 'nur zwischen INI-Datei und Windows-Registry unterscheiden (02.09.2025 Standalone weggefallen)
                End If
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Quelle der Lizenzverbindung"
                    .Item("Wert") = cLizenzQuelle
                End With

                'ohne Lizenzdatenbankverbindung können die weiteren Infos nicht zusammengestellt werden
                If App.License_DataBase.Connection Is Nothing Then Return dt

                ' Because of the early return above, without a licence database connection neither
                ' these rows nor the module rows are added. Session modes other than Account and
                ' DataBase add no rows here, but the module rows still follow.
                Select Case Me.App.System.SessionMode
                    Case clsApplication_System.eSessionMode.Account
                        'Anmeldung am MultiBaseCS-Server per MultiBaseCS-Benutzerkonto (Administration - Lizenzdaten)
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Lizenzmodus"
                            .Item("Wert") = "MultiBaseCS Benutzerkonto"
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Benutzername"
                            .Item("Wert") = App.License_Account.Username
                        End With

                        'Angaben zur Lizenz
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Lizenz gültig bis"
                            .Item("Wert") = Me.App.License_Account.Licenses_ValidTo
                        End With

                        ' The free count starts at the total and the used count is subtracted
                        ' below. With 10 total and 4 used the result is 6.
                        nAccounts = Me.App.License_Account.Licenses_Count '1.6.3 02.09.2025 - Accountanzahl gibt es nicht mehr
                        nFree = nAccounts

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (gesamt)"
                            .Item("Wert") = nAccounts
                        End With

                        nAccounts = Me.App.License_Account.Licenses_Used '1.6.3 02.09.2025 - Accountanzahl gibt es nicht mehr
                        nFree = nFree - nAccounts

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (in Benutzung)"

                            .Item("Wert") = Me.App.License_Account.Licenses_Used '1.6.3 02.09.2025 - Accountanzahl gibt es nicht mehr
                        End With

                        ' If more licences are in use than exist, for example 10 total and 12
                        ' used, the display shows 0 rather than -2.
                        If nFree < 0 Then nFree = 0

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Verfügbare MultiBaseCS-Lizenzen"
                            .Item("Wert") = nFree
                        End With

                    Case clsApplication_System.eSessionMode.DataBase
                        'Anmeldung am MultiBaseCS-Server per Lizenzdatenbank (geänderte Lizenz)
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Lizenzmodus"
                            .Item("Wert") = "Lizenzdatenbank"
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Lizenzkennung (GUID)"
                            .Item("Wert") = clsGlobalFunctions.FormatGUID_Std(Me.App.License_DataBase.GUID_License)
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Datenbank-Server der Lizenzdatenbank"
                            .Item("Wert") = Me.App.License_DataBase.ConnectionHost
                        End With

                        ' Only SQL Server and Oracle get the extra rows. ConnectionInstance is
                        ' shown as the instance for SQL Server and as the SID for Oracle, and
                        ' ConnectionDataBase as the database name or the schema. Any other DBMS
                        ' shows the host only.
                        Select Case Me.App.License_DataBase.DBMS
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                                dr = dt.Rows.Add()
                                With dr
                                    .Item("Beschreibung") = "Server-Instanz der Lizenzdatenbank"
                                    .Item("Wert") = Me.App.License_DataBase.ConnectionInstance
                                End With

                                dr = dt.Rows.Add()
                                With dr
                                    .Item("Beschreibung") = "Name der Lizenzdatenbank"
                                    .Item("Wert") = Me.App.License_DataBase.ConnectionDataBase
                                End With
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                                dr = dt.Rows.Add()
                                With dr
                                    .Item("Beschreibung") = "SID der Lizenzdatenbank"
                                    .Item("Wert") = Me.App.License_DataBase.ConnectionInstance
                                End With

                                dr = dt.Rows.Add()
                                With dr
                                    .Item("Beschreibung") = "Schema der Lizenzdatenbank"
                                    .Item("Wert") = Me.App.License_DataBase.ConnectionDataBase
                                End With
                        End Select

                        'Verbindung zur Lizenzdatenbank und zum Lizenzserver bestehen:
                        'Angaben zur Lizenz
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Lizenznehmer"
                            .Item("Wert") = Me.App.License_DataBase.Licensee
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Ablaufdatum der Lizenz"
                            ' Formatted with a fixed pattern so the display does not depend on the
                            ' culture.
                            .Item("Wert") = Format(Me.App.License_DataBase.ValidtyDate, "dd.MM.yyyy")
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Ablaufdatum der Lizenz-Synchronisation"
                            .Item("Wert") = Format(Me.App.License_DataBase.SyncValidtyDate, "dd.MM.yyyy")
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (gesamt)"
                            .Item("Wert") = Me.App.License_DataBase.Total_Licenses
                        End With

                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Anzahl MultiBaseCS-Lizenzen (in Benutzung)"
                            .Item("Wert") = Me.App.License_DataBase.Used_Licenses
                        End With

                        Dim nOffline As Integer = 0
                        Dim nLokal As Integer = 0
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Verfügbare MultiBaseCS-Lizenzen"
                            .Item("Wert") = Me.App.License_DataBase.Available_Licenses(nOffline, nLokal)
                        End With

                        Dim cStatus As String
                        ' Any non-blank error text from the last licence check marks the licence
                        ' as invalid and appends that text. The check run in RefreshData updates
                        ' this value.
                        If (Me.App.License_DataBase.LastLicenseCheckError.Trim() <> "") Then
                            cStatus = "Ungültig - " & App.License_DataBase.LastLicenseCheckError
                        Else
                            cStatus = "Gültig"
                        End If
                        dr = dt.Rows.Add()
                        With dr
                            .Item("Beschreibung") = "Lizenzstatus"
                            .Item("Wert") = cStatus
                        End With
                End Select

                'Lizenzierte Module
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Lizenz für BatBase (Fledermausmarkierungszentrale)"
                    ' IIf evaluates both branches, which is harmless here because both are string
                    ' literals.
                    .Item("Wert") = IIf(Me.App.HasAppRight("BatBase"), "Ja", "Nein")
                End With
                ' The BirdBase row appears only in the BirdBase edition, whether or not the right
                ' is held.
                If (Me.Application.Version.AppEdition = clsEnums.eAppEdition.BirdBase) Then
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Beschreibung") = "Lizenz für BirdBase (Beringungszentrale Hiddensee)"
                        .Item("Wert") = IIf(Me.App.HasAppRight("BirdBase"), "Ja", "Nein")
                    End With
                End If
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Lizenz für Änderungsschutz"
                    .Item("Wert") = IIf(Me.App.HasAppRight("Änderungsschutz"), "Ja", "Nein")
                End With
                ' The development row appears only when the right is held, so it never shows
                ' "Nein".
                If (Me.App.HasAppRight("Entwicklung") = True) Then 'Anzeige neuer Berechtigungen nur, wenn vorhanden
                    dr = dt.Rows.Add()
                    With dr
                        .Item("Beschreibung") = "Lizenz für Entwicklung"
                        .Item("Wert") = "Ja"
                    End With
                End If
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Lizenz für FFH-Monitoring Orte"
                    .Item("Wert") = IIf(Me.App.HasAppRight("FFH-Orte"), "Ja", "Nein")
                End With
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Lizenz für andere SQL-Datenbanken"
                    ' This row is controlled by the right named "Oracle" although the label is
                    ' more general. Keep the label and the right name in step when changing either
                    ' one.
                    .Item("Wert") = IIf(Me.App.HasAppRight("Oracle"), "Ja", "Nein")
                End With

                'Anzeige, ob eine Lizenz zum Eintragen von offiziellen Elementen vorhanden ist (Name des Besitzers in der Liste mit Ausgabe, falls vorhanden)
                nOwner = Me.App.ID_Owner
                ' A positive owner ID is looked up in the user reference list. If no name is
                ' found, the ID itself is shown: owner 42 without a name gives "Ja (42)".
                If (nOwner > 0) Then
                    cOwner = App.NetObjects.MemoryData.GetValue(clsMemoryData.eMemoryDataType.UserRefList, CStr(nOwner), clsEnums.eSprache.German)
                    If (cOwner.Trim = "") Then cOwner = CStr(nOwner)
                    cOwner = "Ja (" & cOwner & ")"
                Else
                    cOwner = "Nein"
                End If
                '16.02.2011 Name des Besitzerkontos in der Liste suchen und anzeigen
                dr = dt.Rows.Add()
                With dr
                    .Item("Beschreibung") = "Lizenz für offizielle Elemente"
                    .Item("Wert") = cOwner
                End With

        End Select

        Return dt

    End Function

    ''' <summary>
    ''' gibt die Architektur zurück (x64 oder x86)
    ''' </summary>
    ''' <returns></returns>
    Private Function GetArchitektur() As String
        ' This reports the bitness of the process, not of Windows. A 32-bit process on 64-bit
        ' Windows shows x86.
        If (Environment.Is64BitProcess) Then
            Return "x64"
        Else
            Return "x86"
        End If
    End Function

    ''' <summary>
    ''' gibt die Laufzeitumgebung der Programmdlls zurück
    ''' </summary>
    ''' <returns></returns>
    Private Function GetLaufzeitumgebung() As String
        Dim cFrameWork As String = Runtime.InteropServices.RuntimeInformation.FrameworkDescription '07.06.2020
        ' If the framework description is missing or blank, the runtime version number is shown
        ' instead.
        If (cFrameWork Is Nothing OrElse cFrameWork.Trim = "") Then
            Return Environment.Version.ToString
        Else
            Return cFrameWork.Trim
        End If
    End Function

    ''' <summary>
    ''' leert die Zeilenauswahl im Datagrid beim Sichtbarwerden des Steuerelements
    ''' </summary>
    Private Sub ctlLicense_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged '0.1.7.7c (24.02.2012)
        ' Runs on every visibility change, both when showing and when hiding, so the page never
        ' reappears with a row selected.
        Me.DataGridView.AuswahlLeeren()
    End Sub

#End Region

End Class
End Namespace
