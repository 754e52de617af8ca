' Shows an information page that gathers application paths, database server details, record
' counts, data-quality counts, database triggers, cloud upload status and the current user's
' rights into one property grid. LoadData prepares the options object and arms a timer, and the
' timer's Tick handler calls FillGrid once, so the queries run later from the message loop rather
' than inside LoadData. FillGrid adds the rows in a fixed order under category headings and calls
' GetTrigger and GetCloudCountText for their sections. After nearly every row it refreshes the
' grid and pumps the message queue, so rows appear one by one while the slower queries are still
' running.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors

Namespace DevEx
Public Class ctlDBInfo
    Inherits ctlOptionsseite

#Region "Interne Properties"
    ''' <summary>
    ''' Created on the first LoadData call that finds App set, then kept for the life of the page;
    ''' FillGrid reads the biotope type list name and version from it.
    ''' </summary>
    Private _Options As clsOptions = Nothing
    ''' <summary>
    ''' Category headings passed as the fourth AddRow argument; rows sharing a heading are grouped
    ''' together. The Access branch uses cKategorieDBMSAccess, while SQL Server, Oracle and every
    ''' row added after that Select use cKategorieDBMS.
    ''' </summary>
    Private Const cKategorieDatenbank As String = "Anwendung und Datenbank"
    Private Const cKategorieDBMS As String = "Informationen zum Datenbank-Server"
    Private Const cKategorieDBMSAccess As String = "Informationen zum Datenbankmanagementsystem"
    Private Const cKategorieAnzahlDS As String = "Anzahl Datensätze"
    Private Const cKategorieBatBase As String = "Anzahl Datensätze BatBase"
    Private Const cKategorieBirdBase As String = "Anzahl Datensätze BirdBase"
    Private Const cKategorieAnzahlKat As String = "Anzahl Beobachtungen pro Kategorie"
    Private Const cKategorieQualitaet As String = "Datenqualität"
    Private Const cKategorieTrigger As String = "Datenbank-Trigger"
    Private Const cKategorieDiverses As String = "Weitere Informationen"
    Private Const cKategorieCloud As String = "Cloud-Informationen"
    Private Const cKategorieUser As String = "Benutzer-Informationen"

#Region "Properties"
    ''' <summary>
    ''' When False, which is the default, the server and instance rows are left out even if the
    ''' database info supplies them. It is only read in the SQL Server/Oracle branch of FillGrid.
    ''' </summary>
    Public Property ShowServerName As Boolean = False
#End Region

#End Region

#Region "Interne Eigenschaften"
    Public Overrides ReadOnly Property Titel As String
        Get
            Return "Datenbankinformationen"
        End Get
    End Property

    Public Overrides ReadOnly Property Symbol As RessourcenFiles.eIcons32
        Get
            Return RessourcenFiles.eIcons32.Database
        End Get
    End Property

    Protected Overrides ReadOnly Property LaedtBeimZuweisen As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

#Region "Konstruktor"
    ''' <summary>
    ''' Stores the caller's application object in the inherited Application property after the
    ''' designer controls exist, because the grid and timer must be created before anything touches
    ''' them.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        InitializeComponent()
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Leaves the application unset, so a later FillGrid returns False without adding rows until
    ''' App becomes available.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

#End Region

    ''' <summary>
    ''' Entry point used by the base page. It only prepares state and schedules the fill, so it
    ''' returns before any database query runs.
    ''' </summary>
    Public Overrides Sub LoadData()
        ' Lazy creation: if App is still Nothing, _Options stays Nothing and is retried on the
        ' next call.
        If _Options Is Nothing Then
            If App IsNot Nothing Then
                _Options = New clsOptions(App)
            End If
        End If
        ' Reassigned on every call, so an options object created earlier follows the application
        ' object the page currently holds.
        If _Options IsNot Nothing Then
            If App IsNot Nothing Then
                _Options.Application = App
            End If
        End If
        ' The grid is filled later by the timer, not here.
        LadeAngaben()
    End Sub

#Region "Daten laden"
    ''' <summary>
    ''' A 300 ms one-shot delay. The Tick handler switches the timer off again, so each call leads
    ''' to exactly one FillGrid run. Calling it again before the tick only restarts the same pending
    ''' run.
    ''' </summary>
    Private Sub LadeAngaben()
        tmrLoadData.Interval = 300
        tmrLoadData.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds the whole grid in one pass: it clears the rows and then appends them section by
    ''' section. Counts come from DCount calls on the open OLE DB connection and transaction.
    ''' Returns False only when App is Nothing, and True otherwise, including when the grid was
    ''' already filled. A failing query is not caught here.
    ''' </summary>
    Private Function FillGrid() As Boolean
        Dim AnzahlDatensaetze As Integer = 0
        Dim Result As Boolean
        Dim DBName As String = ""
        Dim Infos As New clsAccess.DataBaseInfos

        ' Wenn schon gefüllt, dann nicht noch einmal machen.
        If AKPropertyGrid.RowCount > 20 Then
            ' Once the grid holds more than 20 rows, a later timer tick returns at this point
            ' without clearing or querying. Repeated LoadData calls therefore do not refresh the
            ' figures, and anything that needs fresh values must clear the grid first.
            Return True
        End If

        ' Checked before the grid is cleared, so a page without an application keeps whatever rows
        ' it already had.
        If App Is Nothing Then
            Return False
        End If

        With AKPropertyGrid
            ' The grid takes the list font from the user's view settings so it matches the
            ' application's other lists.
            .Font = App.Optionen.ViewSettings.ListFont

            ' Clears all rows before re-adding, which keeps the row order fixed: the application
            ' section first and the user section last.
            .ClearRows()

            ' DBName is a scratch variable reused for each text value below. It is not always a
            ' database name.
            DBName = App.Version.Version
            .AddRow("Versionsnummer MultiBaseCS", DBName, True, cKategorieDatenbank, "Versionsnummer der Anwendung", True)
            ' The Refresh/DoEvents pair repeated after most rows paints the new row and processes
            ' pending window messages. Without it the grid would stay blank until every query had
            ' finished. While the fill runs, other UI events of the page can also execute.
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Tabellenversion der aktuellen Datenbank", App.Database.DataBaseTableVersion, True, cKategorieDatenbank, "Tabellenversion der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Interne Tabellenversion von MultiBaseCS", App.Database.ApplicationTableVersion, True, cKategorieDatenbank, "Interne Tabellenversion von MultiBaseCS", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Boolean flags are turned into the display strings "Ja" or "Nein".
            .AddRow("Referenzlisten vorhanden", IIf(App.Database.Parameter.HasReferences, "Ja", "Nein"), True, cKategorieDatenbank, "Gibt an, ob in der Datenbank Referenzlisten enthalten sind.", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Indizes vorhanden", IIf(App.Database.Parameter.HasIndexes, "Ja", "Nein"), True, cKategorieDatenbank, "Gibt an, ob in der Datenbank Indizes enthalten sind.", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Referenzlistenstand", App.SumIDVersion, True, cKategorieDatenbank, "Stand der vorhandenen Referenzliste", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()

            ' An empty list name is shown as a fixed explanatory text. The version row is added
            ' only when a name exists, as the next check shows.
            DBName = _Options.Biotopliste_Name
            If DBName = "" Then
                DBName = "keine Biotoptypenliste hinterlegt"
            End If
            .AddRow("Name der Biotoptypenliste", DBName, True, cKategorieDatenbank, "Name der Biotoptypenliste", True)
            If _Options.Biotopliste_Name <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Version der Biotoptypenliste", _Options.Biotopliste_Version, True, cKategorieDatenbank, "Version der Biotoptypenliste", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Adds a trailing backslash when it is missing so all path rows look alike, for
            ' example "C:\Prog" becomes "C:\Prog\" while "C:\Prog\" stays as it is.
            DBName = App.Version.AppPath
            If Not DBName.EndsWith("\") Then
                DBName &= "\"
            End If
            .AddRow("Anwendungspfad", DBName, True, cKategorieDatenbank, "Pfad zur MultiBaseCS Anwendung", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            DBName = App.Version.INIFile_Folder_CommonDocuments
            If Not DBName.EndsWith("\") Then
                DBName &= "\"
            End If
            .AddRow("Benutzerverzeichnis (öffentlich)", DBName, True, cKategorieDatenbank, "Pfad zum öffentlichen Benutzerverzeichnis für MultiBaseCS", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            DBName = App.Version.INIFile
            .AddRow("Pfad zur Ini-Datei", DBName, True, cKategorieDatenbank, "Pfad zur Ini-Datei für MultiBaseCS", True)
            ' The second INI path exists only for the BirdBase edition, so other editions get one
            ' INI row.
            If App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                DBName = App.Version.INIFile_BirdBase_Brief
                .AddRow("Pfad zur Ini-Datei (BirdBase-Briefe)", DBName, True, cKategorieDatenbank, "Pfad zur Ini-Datei für BirdBase-Briefe", True)
            End If
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' The path gets a trailing backslash plus the source text in brackets, for example
            ' value "D:\Bilder" gives "D:\Bilder\ (" followed by SourceTypeText and ")".
            DBName = App.Parameter.PicturePath.Value
            If Not DBName.EndsWith("\") Then
                DBName &= "\"
            End If
            DBName &= " (" & App.Parameter.PicturePath.SourceTypeText & ")"
            .AddRow("Verzeichnis für Bilder & Dokumente", DBName, True, cKategorieDatenbank, "Pfad zum Verzeichnis für Bilder & Dokumente", True)

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Lokale MBRefX-Datei vorhanden", IIf(App.System.LocalRefXFileExists, "Ja", "Nein"), True, cKategorieDatenbank, "Ist die lokale MBRefX-Datei mit Referenzlisten vorhanden", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Lokale MBRefX-Datei aktuell (max. 14 Tage alt)", IIf(App.System.LocalRefXFileValid, "Ja", "Nein"), True, cKategorieDatenbank, "Ist die lokale MBRefX-Datei mit Referenzlisten aktuell", True)

            System.Windows.Forms.Application.DoEvents()
            ' One call collects the DBMS name, version, server, instance, schema, size and index
            ' figures. The rows below show only the parts that are set.
            Infos = App.NetObjects.Access.GetDataBaseInfo(App.Database.OLEDBConnection, "MultiBaseCS", App.Database.OLEDBTransaction)
            ' Access, SQL Server and Oracle each take their own path. Any other DBMS value skips
            ' this block and continues with the generic rows after it.
            Select Case App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    If Infos.DataBaseManagementsystem IsNot Nothing Then
                        .Refresh() : System.Windows.Forms.Application.DoEvents()
                        .AddRow("Datenbankmanagementsystem", Infos.DataBaseManagementsystem, True, cKategorieDBMSAccess, "Verwendetes Datenbankmanagementsystem", True)
                    End If
                    If Infos.DataBaseVersion IsNot Nothing Then
                        .Refresh() : System.Windows.Forms.Application.DoEvents()
                        .AddRow("Version", Infos.DataBaseVersion, True, cKategorieDBMSAccess, "Version des verwendeten Datenbankmanagementsystem", True)
                    End If
                    .Refresh() : System.Windows.Forms.Application.DoEvents()
                    ' GetFileName returns the full file path of the Access database, which is
                    ' split into folder and name. For example "C:\Daten\mb.accdb" gives "C:\Daten"
                    ' and "mb.accdb".
                    .AddRow("Dateipfad der Datenbank", System.IO.Path.GetDirectoryName(App.NetObjects.Access.GetFileName(App.Database.OLEDBConnection)), True, cKategorieDBMSAccess, "Dateipfad der Datenbank", True)
                    .Refresh() : System.Windows.Forms.Application.DoEvents()
                    .AddRow("Dateiname der Datenbank", System.IO.Path.GetFileName(App.NetObjects.Access.GetFileName(App.Database.OLEDBConnection)), True, cKategorieDBMSAccess, "Dateiname der Datenbank", True)

                ' SQL Server and Oracle share one branch and differ only in what GetDataBaseInfo
                ' returned.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    If Infos.DataBaseManagementsystem IsNot Nothing Then
                        .Refresh() : System.Windows.Forms.Application.DoEvents()
                        .AddRow("Datenbankmanagementsystem", Infos.DataBaseManagementsystem, True, cKategorieDBMS, "Verwendetes Datenbankmanagementsystem", True)
                    End If
                    If Infos.DataBaseVersion IsNot Nothing Then
                        .Refresh() : System.Windows.Forms.Application.DoEvents()
                        .AddRow("Version", Infos.DataBaseVersion, True, cKategorieDBMS, "Version des verwendeten Datenbankmanagementsystem", True)
                    End If
                    ' Server and instance rows require both ShowServerName and a non-Nothing
                    ' value.
                    If ShowServerName Then
                        If Infos.DataBaseServerName IsNot Nothing Then
                            .Refresh() : System.Windows.Forms.Application.DoEvents()
                            .AddRow("Server-Name", Infos.DataBaseServerName, True, cKategorieDBMS, "Name des Datenbankservers", True)
                        End If
                        If Infos.DataBaseInstanceName IsNot Nothing Then
                            .Refresh() : System.Windows.Forms.Application.DoEvents()
                            .AddRow("Server-Instanz", Infos.DataBaseInstanceName, True, cKategorieDBMS, "Name der Datenbankserverinstanz", True)
                        End If
                    End If
            End Select
            ' Runs for every DBMS. In VB, comparing a string that is Nothing with "" yields equal,
            ' so these checks skip both empty and missing values.
            If Infos.DataBaseSchema <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Datenbank-Schema", Infos.DataBaseSchema, True, cKategorieDBMS, "Datenbank-Schema", True)
            End If
            If Infos.DataBaseName <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Datenbank-Name", Infos.DataBaseName, True, cKategorieDBMS, "Datenbank-Name", True)
            End If
            ' Trim hides names made only of spaces. Each temporary table row appears only when a
            ' name is set.
            If App.Database.FilterTable.Trim <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Temporäre Benutzertabelle (tblDaten)", App.Database.FilterTable, True, cKategorieDBMS, "Temporäre Benutzertabelle (tblDaten)", True)
            End If
            If App.Database.FilterTableOrte.Trim <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Temporäre Benutzertabelle (tblGeometrie)", App.Database.FilterTableOrte, True, cKategorieDBMS, "Temporäre Benutzertabelle (tblGeometrie)", True)
            End If

            ' The status, size, log and index rows below follow the same pattern: a row is added
            ' only when GetDataBaseInfo filled that string.
            If (Infos.DataBaseStatus) <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Datenbankstatus", Infos.DataBaseStatus, True, cKategorieDBMS, "Datenbankstatus", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.DataBaseSize <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Aktuelle Datenbankgröße", Infos.DataBaseSize, True, cKategorieDBMS, "Aktuelle Datenbankgröße", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.DataBaseSize_Max <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Maximale Datenbankgröße", Infos.DataBaseSize_Max, True, cKategorieDBMS, "Maximale Datenbankgröße", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.DataBaseSize_UnallocatedSpace <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Nicht zugeordneter Speicher", Infos.DataBaseSize_UnallocatedSpace, True, cKategorieDBMS, "Nicht zugeordneter Speicher", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.LogFileSize <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Aktuelle Größe Transaktionsprotokoll", Infos.LogFileSize, True, cKategorieDBMS, "Aktuelle Größe Transaktionsprotokoll", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.LogFileSize_Max <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Maximale Größe Transaktionsprotokoll", Infos.LogFileSize_Max, True, cKategorieDBMS, "Maximale Größe Transaktionsprotokoll", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.IndexesToRebuild <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Indizes: Anzahl der zu optimierenden Indizes", Infos.IndexesToRebuild, True, cKategorieDBMS, "Indizes: Anzahl der zu optimierenden Indizes", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.IndexesMaxFragmentation <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Indizes: Maximaler Fragmentierungsgrad", Infos.IndexesMaxFragmentation, True, cKategorieDBMS, "Indizes: Maximaler Fragmentierungsgrad", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.IndexesMaxPages <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Indizes: Maximale Seitenanzahl", Infos.IndexesMaxPages, True, cKategorieDBMS, "Indizes: Maximale Seitenanzahl", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If
            If Infos.IndexesMaxExtent <> "" Then
                .Refresh() : System.Windows.Forms.Application.DoEvents()
                .AddRow("Indizes: Maximaler Extent", Infos.IndexesMaxExtent, True, cKategorieDBMS, "Indizes: Maximaler Extent", True)
                .Refresh() : System.Windows.Forms.Application.DoEvents()
            End If

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' DCount counts rows of the named table matching the criteria, with an empty string
            ' meaning all rows. The result goes through NZ with fallback 0 before it is formatted.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            ' "##,##0" groups thousands with the current culture's separator and shows zero as
            ' "0", for example 12345 becomes "12,345" or "12.345".
            .AddRow("Beobachtungen", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlDS, "Anzahl Beobachtungen in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Rows flagged with Flag_Deleted=1 are excluded from the observer and place counts,
            ' whereas the observation count above includes every row of tblDaten.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beobachter", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlDS, "Anzahl Beobachter in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Orte und Gebiete", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlDS, "Anzahl Orte und Gebiete in der aktuellen Datenbank", True)

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Ringing versus recovery is split by ID_Fundtyp equal to or different from 540 within
            ' ID_AddIn 13. The two rows below therefore add up to all tblDaten rows with that
            ' add-in, as long as ID_Fundtyp is never null, since a null fails both tests.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 13 AND ID_Fundtyp=540", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beringungen", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBatBase, "Anzahl BatBase-Beringungen in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 13 AND ID_Fundtyp <> 540", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Wiederfunde", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBatBase, "Anzahl BatBase-Wiederfunde in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Person type 1 under cKategorieBatBase; the BirdBase section below counts types 4 and
            ' 5 separately.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND (ID_Personentyp = 1)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beringer", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBatBase, "Anzahl Beringer in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "ID_Ortstyp = 22", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beringungsorte", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBatBase, "Anzahl Beringungsorte in der aktuellen Datenbank", True)

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Same split as the section above but for ID_AddIn 14, so the two sections never count
            ' the same observation.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 14 AND ID_Fundtyp = 540", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beringungen", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBirdBase, "Anzahl BirdBase-Beringungen in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 14 AND ID_Fundtyp <> 540", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Wiederfunde", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBirdBase, "Anzahl BirdBase-Wiederfunde in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND ID_Personentyp=4", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beringer", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBirdBase, "Anzahl Beringer in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND ID_Personentyp=5", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Finder", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBirdBase, "Anzahl Finder in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Both place types 28 and 29 are counted together in one row.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "ID_Ortstyp IN (28,29)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beringungsorte", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieBirdBase, "Anzahl Beringungs- und Fundorte in der aktuellen Datenbank", True)

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' One count per ID_Kategorie from 1 to 7, each labelled with a fixed name.
            ' Observations with any other ID_Kategorie value appear in none of these rows.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 1", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Amphibien/Reptilien", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Amphibien/Reptilien« in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 2", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Fische", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Fische« in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 3", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Säugetiere", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Säugetiere« in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 4", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Vögel", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Vögel« in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 5", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Wirbellose", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Wirbellose« in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 6", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Pflanzen", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Pflanzen« in der aktuellen Datenbank", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 7", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Pilze/Flechten", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Pilze/Flechten« in der aktuellen Datenbank", True)

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Data quality counts. A record can appear in several of these rows, so they are not
            ' meant to add up.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "Datum IS NULL", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beobachtungen ohne konkretes Datum", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieQualitaet, "Anzahl Beobachtungen ohne konkretes Datum", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' A coordinate counts as missing if either axis is null or zero, so a point lying
            ' exactly on a zero axis is also counted here.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "(xWGS84 IS NULL Or xWGS84 = 0 OR yWGS84 IS NULL Or yWGS84 = 0)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beobachtungen ohne Koordinaten", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieQualitaet, "Anzahl Beobachtungen ohne Koordinaten", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "(MTB IS NULL Or MTB = 0)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beobachtungen ohne MTB", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieQualitaet, "Anzahl Beobachtungen ohne Messtischblatt", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDaten", "(MTBQ IS NULL Or MTBQ = 0)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beobachtungen ohne Quadrant", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieQualitaet, "Anzahl Beobachtungen ohne Quadrant", True)

            ' Trigger rows are appended here, between the quality section and the miscellaneous
            ' section. GetTrigger adds them directly to the grid itself.
            Result = GetTrigger()

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Trash and deleted-record tables are counted without any filter.
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblTrash", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Beobachtungen im Papierkorb", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieDiverses, "Beobachtungen im Papierkorb", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            AnzahlDatensaetze = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", "tblDeletedRecords", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            .AddRow("Gelöschte Datensätze (verschiedene Entitäten)", Format(AnzahlDatensaetze, "##,##0"), True, cKategorieDiverses, "Gelöschte Datensätze (verschiedene Entitäten)", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' DMax returns the newest Date_Create. When the table is empty or the value is null,
            ' NZ gives 0, which becomes the string "0".
            DBName = NZ(App.NetObjects.Access.DMax(App.Database.OLEDBConnection, "Date_Create", "tblDaten", "", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
            ' "0" is not a date, so an empty table shows the "konnte nicht ermittelt werden" text
            ' instead of a bogus value. A real maximum date is shown as the date string it
            ' converted to.
            If IsDate(DBName) Then
                .AddRow("Zuletzt erstellte Beobachtung", DBName, True, cKategorieDiverses, "Zuletzt erstellte Beobachtung", True)
            Else
                .AddRow("Zuletzt erstellte Beobachtung", "konnte nicht ermittelt werden", True, cKategorieDiverses, "Zuletzt erstellte Beobachtung", True)
            End If

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' Each cloud row makes one or two DCount calls through GetCloudCountText, so every
            ' table named here must have Flag_Service, Date_Changed and Date_Service_Upload
            ' columns.
            .AddRow("Beobachtungen, die für Cloud-Synchronisation markiert sind", GetCloudCountText("tblDaten"), True, cKategorieCloud, "Beobachtungen, die für die Cloud-Synchronisation markiert sind", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Orte und Gebiete, die für Cloud-Synchronisation markiert sind", GetCloudCountText("tblGeometrie"), True, cKategorieCloud, "Orte und Gebiete, die für die Cloud-Synchronisation markiert sind", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Atlanten, die für Cloud-Synchronisation markiert sind", GetCloudCountText("tblAtlas"), True, cKategorieCloud, "Atlanten, die für die Cloud-Synchronisation markiert sind", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Beobachter, die für Cloud-Synchronisation markiert sind", GetCloudCountText("tblBeobachter"), True, cKategorieCloud, "Beobachter, die für die Cloud-Synchronisation markiert sind", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Herkünfte, die für Cloud-Synchronisation markiert sind", GetCloudCountText("tblHerkunft"), True, cKategorieCloud, "Herkünfte, die für die Cloud-Synchronisation markiert sind", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            .AddRow("Sammlungen, die für Cloud-Synchronisation markiert sind", GetCloudCountText("tblSammlung"), True, cKategorieCloud, "Sammlungen, die für die Cloud-Synchronisation markiert sind", True)

            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' The user section reads only in-memory user and rights objects and runs no further
            ' queries.
            DBName = App.User.UserName
            .AddRow("Angemeldeter Benutzer", DBName, True, cKategorieUser, "Angemeldeter Benutzer", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' The group enum is shown by its description text rather than its member name.
            DBName = clsEnums.GetEnumDescription(App.User.UserGroup)
            .AddRow("Benutzergruppe", DBName, True, cKategorieUser, "Benutzergruppe", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            ' If() is used here instead of IIf, so the result is a String.
            DBName = If(App.UserRights.AllowLockItems, "Ja", "Nein")
            .AddRow("Berechtigung für Änderungsschutz", DBName, True, cKategorieUser, "Berechtigung für Änderungsschutz", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            DBName = If(App.UserRights.AllowEditFFHOrte, "Ja", "Nein")
            .AddRow("Berechtigung für FFH-Monitoring Orte", DBName, True, cKategorieUser, "Berechtigung für FFH-Monitoring Orte", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            DBName = If(App.UserRights.AllowEditBatBaseOrte, "Ja", "Nein")
            .AddRow("Berechtigung für BatBase (Fledermausmarkierungszentrale)", DBName, True, cKategorieUser, "Berechtigung für BatBase (Fledermausmarkierungszentrale)", True)
            .Refresh() : System.Windows.Forms.Application.DoEvents()
            DBName = If(App.UserRights.AllowEditBirdBaseOrte, "Ja", "Nein")
            .AddRow("Berechtigung für BirdBase (Beringungszentrale)", DBName, True, cKategorieUser, "Berechtigung für BirdBase", True)
        End With

        ' Called only after all rows exist, so it applies to the final row set.
        AKPropertyGrid.TeileImVerhaeltnis(2, 3)
        ' Both cursor properties are reset when the fill completes. The early returns above leave
        ' the cursor untouched.
        UseWaitCursor = False
        Cursor = Cursors.Default

        System.Windows.Forms.Application.DoEvents()
        ' Returns True even when individual rows were skipped because their values were empty.
        Return True

    End Function

    ''' <summary>
    ''' Builds the cloud cell text for one table. The first query counts rows with Flag_Service=1.
    ''' The second counts those among them whose Date_Changed differs from Date_Service_Upload or
    ''' which were never uploaded.
    ''' </summary>
    Private Function GetCloudCountText(TableName As String) As String
        Dim Gesamt As Integer
        Dim NochHochzuladen As Integer

        ' Alle für Cloud markierten Objekte
        Gesamt = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", TableName, "Flag_Service=1", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
        ' With nothing marked, the second query is skipped and the cell shows "0".
        If Gesamt = 0 Then
            Return Format(Gesamt, "##,##0")
        End If
        ' Alle noch hochzuladenden, für Cloud markierten Objekte
        NochHochzuladen = NZ(App.NetObjects.Access.DCount(App.Database.OLEDBConnection, "*", TableName, "Flag_Service=1 AND (Date_Changed <> Date_Service_Upload OR Date_Service_Upload IS NULL)", App.Database.CommandTimeOut, App.Database.OLEDBTransaction, True), 0)
        ' When every marked row is uploaded, only the total is shown, without a bracket.
        If NochHochzuladen = 0 Then
            Return Format(Gesamt, "##,##0")
        End If
        ' For example, 1250 marked rows of which 3 still need uploading give "1,250 (3 noch
        ' hochzuladen)" under an English culture.
        Return Format(Gesamt, "##,##0") & " (" & Format(NochHochzuladen, "##,##0") & " noch hochzuladen)"

    End Function

    ''' <summary>
    ''' Adds one grid row per database trigger, named "trigger (table) " with a value of "enabled"
    ''' or "disabled". Only SQL Server and Oracle are queried; for Access or any other DBMS nothing
    ''' is added. Always returns True.
    ''' </summary>
    Private Function GetTrigger() As Boolean
        Dim strSQL As String
        Dim ds As DataSet
        Dim TriggerName As String = ""
        Dim TableName As String = ""
        Dim Status As String = ""
        Dim Deaktiviert As Boolean

        Select Case App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                ' The inner join to sys.objects keeps only triggers whose parent_id matches an
                ' object and supplies the table name shown in brackets.
                strSQL = "SELECT sys.triggers.name AS TriggerName, sys.triggers.is_disabled, sys.objects.name AS TableName " &
                "FROM sys.triggers INNER JOIN sys.objects ON sys.triggers.parent_id = sys.objects.object_id"

                ' A Nothing result is skipped, so a failed query simply produces no trigger rows.
                ds = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
                If ds IsNot Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For Each Row As DataRow In ds.Tables(0).Rows
                            TriggerName = CStr(Row.Item("TriggerName"))
                            TableName = CStr(Row.Item("TableName"))
                            ' A null is_disabled falls back to 1, so a trigger with an unknown
                            ' state is shown as disabled.
                            Deaktiviert = NZ(Row.Item("is_disabled"), 1)
                            Status = IIf(Not Deaktiviert, "enabled", "disabled")
                            ' The trailing space is part of the row label, for example "trg_Upd
                            ' (tblDaten) ".
                            TriggerName &= " (" & TableName & ") "

                            ' Rows go straight into AKPropertyGrid under cKategorieTrigger, so
                            ' they appear wherever FillGrid calls this method.
                            AKPropertyGrid.AddRow(TriggerName, Status, True, cKategorieTrigger, "Datenbanktrigger", True)

                            AKPropertyGrid.Refresh() : System.Windows.Forms.Application.DoEvents()
                        Next
                    End If

                End If

            ' USER_TRIGGERS lists only triggers owned by the connected schema user.
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle

                ' SELECT * is used, but only the TRIGGER_NAME, TABLE_NAME and STATUS columns are
                ' read.
                strSQL = "SELECT * FROM USER_TRIGGERS"
                ds = App.NetObjects.Access.GetDataSet(App.Database.OLEDBConnection, strSQL, App.Database.CommandTimeOut, False, App.Database.OLEDBTransaction, True, 0)
                If ds IsNot Nothing Then
                For Each Row As DataRow In ds.Tables(0).Rows
                    TriggerName = Row("TRIGGER_NAME").ToString
                    TableName = Row("TABLE_NAME").ToString
                    Status = Row("STATUS").ToString
                    ' Only the exact upper-case text "ENABLED" maps to "enabled". A null (ToString
                    ' gives "") or any other text maps to "disabled".
                    Status = IIf(CStr(clsGlobalFunctions.NZ(Status, "DISABLED".ToUpper)) = "ENABLED".ToUpper, "enabled", "disabled")
                    TriggerName &= " (" & TableName & ") "

                    AKPropertyGrid.AddRow(TriggerName, Status, True, cKategorieTrigger, "Datenbanktrigger", True)

                    AKPropertyGrid.Refresh() : System.Windows.Forms.Application.DoEvents()
                Next
                End If

        End Select
        ' The result does not reflect whether the query or the row loop produced anything.
        Return True

    End Function

#End Region

    ''' <summary>
    ''' The one-shot step of the load sequence started by LadeAngaben.
    ''' </summary>
    Private Sub tmrLoadData_Tick(sender As Object, e As EventArgs) Handles tmrLoadData.Tick
        ' Disabled before FillGrid runs, because the DoEvents calls inside FillGrid could
        ' otherwise let another tick start a second, nested fill.
        tmrLoadData.Enabled = False
        FillGrid()

    End Sub
End Class
End Namespace
