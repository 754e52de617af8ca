''' <summary>
''' Shows a read-only, categorized summary of the open database in AKPropertyGrid: application and
''' file paths, DBMS details, record counts, data-quality counts, cloud flags, user rights and, for
''' SQL Server or Oracle, the database triggers. The control needs a clsApplication, given through
''' the constructor or the Application property, before anything is shown. LoadData only arms a 300
''' ms timer, and the timer's Tick handler runs FillGrid once; FillGrid then calls GetTrigger to
''' append the trigger rows. Every item stores its value as DefaultValue, so the
''' PropertyValueChanged handler can put any edit back. Refresh plus DoEvents after each item lets
''' the grid fill visibly while the queries run.
''' </summary>
Public Class ctlDBInfo

#Region "Declarations"

    ''' <summary>
    ''' Shared with every fill step. It is assigned only through the Application property, and
    ''' FillGrid returns False without touching the grid while it is Nothing.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Created by the first Application assignment and only rebound after that. FillGrid reads the
    ''' biotope list name and version from it.
    ''' </summary>
    Private _Options As clsOptions = Nothing

#Region "Kategorien"

    ''' <summary>
    ''' The letter prefixes fix the order of the sections when the grid is sorted by category. The
    ''' Access variant below also starts with "B:", so DBMS details land in the same slot whichever
    ''' system is in use.
    ''' </summary>
    Private Const cKategorieDatenbank As String = "A: Datenbankinformationen"
    Private Const cKategorieDBMS As String = "B: Informationen zum Datenbank-Server"
    ''' <summary>
    ''' Used only in the Access branch of FillGrid. The schema, size and filter-table rows after the
    ''' Select still use cKategorieDBMS, so an Access database can show two "B:" categories side by
    ''' side.
    ''' </summary>
    Private Const cKategorieDBMSAccess As String = "B: Informationen zum Datenbankmanagementsystem"
    Private Const cKategorieAnzahlDS As String = "C: Anzahl Datensätze"
    Private Const cKategorieBatBase As String = "D: Anzahl Datensätze BatBase"
    Private Const cKategorieBirdBase As String = "E: Anzahl Datensätze BirdBase"
    Private Const cKategorieAnzahlKat As String = "F: Anzahl Beobachtungen pro Kategorie"
    Private Const cKategorieQualitaet As String = "G: Datenqualität"
    ''' <summary>
    ''' Filled only by GetTrigger, and only for SQL Server and Oracle, so this category is absent
    ''' for Access.
    ''' </summary>
    Private Const cKategorieTrigger As String = "H: Datenbank-Trigger"
    Private Const cKategorieDiverses As String = "I: Weitere Informationen"
    Private Const cKategorieCloud As String = "K: Cloud-Informationen"
    Private Const cKategorieUser As String = "L: Benutzer-Informationen"

#End Region

    ''' <summary>
    ''' Read only in the SQL Server/Oracle branch of FillGrid. With the default False, server and
    ''' instance names stay hidden. It must be set before the timer tick to affect the next fill.
    ''' </summary>
    Public Property ShowServerName As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' The setter stores the application first, so the options object is built on, or rebound to,
    ''' the new value rather than the old one.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value

            ' The first assignment creates the options. Later assignments reuse the same options
            ' instance and only point it at the new application, so a control can be re-targeted
            ' without replacing that instance.
            If _Options Is Nothing Then
                _Options = New clsOptions(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

#End Region

#Region "Konstruktor"

    ''' <summary>
    ''' InitializeComponent must run before the property assignment, so the designer-created grid
    ''' and timer exist when the options are built.
    ''' </summary>
    Public Sub New(Application As clsApplication)
        MyBase.New()

        InitializeComponent()

        ' Goes through the property rather than the field so that _Options is created too.
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Leaves _App and _Options at Nothing. Until Application is set, FillGrid returns False and
    ''' leaves the grid untouched.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#End Region

#Region "Subs"

    ''' <summary>
    ''' Does no work itself. It arms tmrLoadData so the filling happens on a later timer tick, after
    ''' the current call and any pending painting have returned. The Tick handler switches the timer
    ''' off again, so one call leads to one fill.
    ''' </summary>
    Public Sub LoadData()
        tmrLoadData.Interval = 300
        tmrLoadData.Enabled = True
    End Sub

#End Region

#Region "Function"

    ''' <summary>
    ''' Returns True when the grid already holds a completed fill or has just been filled, and False
    ''' only when no application is set. Otherwise it clears the grid and adds items section by
    ''' section. Each Items.Add returns the new item's index, which is used at once to copy Value
    ''' into DefaultValue. Refresh and DoEvents after most items keep the window responsive during
    ''' the many DCount queries. The trigger rows and the cursor reset come after the With block.
    ''' </summary>
    Private Function FillGrid() As Boolean
        Dim itmID As Integer = 0
        Dim Anzahl As Integer = 0
        Dim ItemValue As String = ""
        Dim tDataBaseInfos As NORNERIO.Standard.Components.clsAccess.DataBaseInfos = Nothing

        ' More than 20 items counts as an earlier complete fill, so a repeated LoadData does no
        ' requery. With 21 or more items it returns at once. With 20 or fewer, the grid is cleared
        ' and rebuilt from scratch.
        If AKPropertyGrid.Items.Count > 20 Then
            Return True
        End If

        ' Checked before Clear, so a control without an application keeps whatever it showed and
        ' reports False.
        If _App Is Nothing Then
            Return False
        End If

        With AKPropertyGrid
            ' Uses the application's list font so the grid matches the other lists.
            .Font = _App.Optionen.ViewSettings.ListFont

            .Items.Clear()

#Region "Application"

            ' Each row follows the same pattern: compute the value, add it under a category with a
            ' description, then mirror Value into DefaultValue. The PropertyValueChanged handler
            ' relies on that mirror to revert user edits.
            ItemValue = _App.Version.Version
            itmID = .Items.Add("Versionsnummer MultiBaseCS", ItemValue, False, cKategorieDatenbank, "Versionsnummer der Anwendung", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            ' Set once, right after the first item is added; the later items rely on it staying
            ' set.
            .ShowCustomProperties = True
            .Refresh()
            ' Processes pending window messages so the newly added row is painted before the next
            ' value is fetched.
            System.Windows.Forms.Application.DoEvents()

            itmID = .Items.Add("Tabellenversion der aktuellen Datenbank", _App.Database.DataBaseTableVersion, False, cKategorieDatenbank, "Tabellenversion der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            itmID = .Items.Add("Interne Tabellenversion von MultiBaseCS", _App.Database.ApplicationTableVersion, False, cKategorieDatenbank, "Interne Tabellenversion von MultiBaseCS", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' IIf turns the Boolean flags into the displayed "Ja"/"Nein" text; the same pattern is
            ' used for the other yes/no rows.
            itmID = .Items.Add("Referenzlisten vorhanden", IIf(_App.Database.Parameter.HasReferences, "Ja", "Nein"), False, cKategorieDatenbank, "Gibt an, ob in der Datenbank Referenzlisten enthalten sind.", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            itmID = .Items.Add("Indizes vorhanden", IIf(_App.Database.Parameter.HasIndexes, "Ja", "Nein"), False, cKategorieDatenbank, "Gibt an, ob in der Datenbank Indizes enthalten sind.", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            itmID = .Items.Add("Referenzlistenstand", _App.SumIDVersion, False, cKategorieDatenbank, "Stand der vorhandenen Referenzliste", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' An empty name is replaced by a placeholder text. The version row is added only for a
            ' real name.
            ItemValue = _Options.Biotopliste_Name
            If ItemValue = "" Then
                ItemValue = "keine Biotoptypenliste hinterlegt"
            End If
            itmID = .Items.Add("Name der Biotoptypenliste", ItemValue, False, cKategorieDatenbank, "Name der Biotoptypenliste", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            ' Tests _Options.Biotopliste_Name again rather than ItemValue, because ItemValue may
            ' already hold the placeholder text and would never be empty.
            If _Options.Biotopliste_Name <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Version der Biotoptypenliste", _Options.Biotopliste_Version, False, cKategorieDatenbank, "Version der Biotoptypenliste", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Dateien"

            ' Folder paths get a trailing backslash if they lack one, e.g. "C:\Prog" becomes
            ' "C:\Prog\" while "C:\Prog\" stays as it is.
            ItemValue = _App.Version.AppPath
            If Not ItemValue.EndsWith("\") Then ItemValue = ItemValue & "\"
            itmID = .Items.Add("Anwendungspfad", ItemValue, False, cKategorieDatenbank, "Pfad zur MultiBaseCS Anwendung", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ItemValue = _App.Version.INIFile_Folder_CommonDocuments
            If Not ItemValue.EndsWith("\") Then ItemValue = ItemValue & "\"
            itmID = .Items.Add("Benutzerverzeichnis (öffentlich)", ItemValue, False, cKategorieDatenbank, "Pfad zum öffentlichen Benutzerverzeichnis für MultiBaseCS", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' The INI path names a file, so no backslash is appended here.
            ItemValue = _App.Version.INIFile
            itmID = .Items.Add("Pfad zur Ini-Datei", ItemValue, False, cKategorieDatenbank, "Pfad zur Ini-Datei für MultiBaseCS", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value

            ' The extra INI row for letters appears only in the BirdBase edition.
            If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                ItemValue = _App.Version.INIFile_BirdBase_Brief
                itmID = .Items.Add("Pfad zur Ini-Datei (BirdBase-Briefe)", ItemValue, False, cKategorieDatenbank, "Pfad zur Ini-Datei für BirdBase-Briefe", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
            End If

            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Built in two steps: first the backslash rule, then a space and the source type text
            ' in parentheses. A folder "D:\Bilder" therefore shows as "D:\Bilder\ (" followed by
            ' that text and ")".
            ItemValue = _App.Parameter.PicturePath.Value
            If Not ItemValue.EndsWith("\") Then ItemValue = ItemValue & "\"
            ItemValue = ItemValue & " (" & _App.Parameter.PicturePath.SourceTypeText & ")"
            itmID = .Items.Add("Verzeichnis für Bilder && Dokumente", ItemValue, False, cKategorieDatenbank, "Pfad zum Verzeichnis für Bilder && Dokumente", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Both MBRefX rows are yes/no flags read from _App.System. The second is not refreshed
            ' before the DBMS section starts.
            itmID = .Items.Add("Lokale MBRefX-Datei vorhanden", IIf(_App.System.LocalRefXFileExists, "Ja", "Nein"), False, cKategorieDatenbank, "Ist die lokale MBRefX-Datei mit Referenzlisten vorhanden", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            itmID = .Items.Add("Lokale MBRefX-Datei aktuell (max. 14 Tage alt)", IIf(_App.System.LocalRefXFileValid, "Ja", "Nein"), False, cKategorieDatenbank, "Ist die lokale MBRefX-Datei mit Referenzlisten aktuell", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Informationen über das DBMS"

            ' Fetched once and reused by every DBMS row below. The call runs on the open OLE DB
            ' connection inside the current transaction, so it sees the same database state as the
            ' counts that follow.
            tDataBaseInfos = _App.NetObjects.Access.GetDataBaseInfo(_App.Database.OLEDBConnection, "MultiBaseCS", _App.Database.OLEDBTransaction)

            ' Access, and SQL Server or Oracle, get their own rows under different categories. Any
            ' other DBMS value adds nothing here but still reaches the common rows after the
            ' Select.
            Select Case _App.Database.DBMS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                    ' Values the info object could not supply come back as Nothing and are skipped
                    ' rather than shown as empty rows.
                    If Not tDataBaseInfos.DataBaseManagementsystem Is Nothing Then
                        .Refresh()
                        System.Windows.Forms.Application.DoEvents()
                        itmID = .Items.Add("Datenbankmanagementsystem", tDataBaseInfos.DataBaseManagementsystem, False, cKategorieDBMSAccess, "Verwendetes Datenbankmanagementsystem", True)
                        .Items(itmID).DefaultValue = .Items(itmID).Value
                    End If

                    If Not tDataBaseInfos.DataBaseVersion Is Nothing Then
                        .Refresh()
                        System.Windows.Forms.Application.DoEvents()
                        itmID = .Items.Add("Version", tDataBaseInfos.DataBaseVersion, False, cKategorieDBMSAccess, "Version des verwendeten Datenbankmanagementsystem", True)
                        .Items(itmID).DefaultValue = .Items(itmID).Value
                    End If

                    .Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    ' The database file name is split with System.IO.Path into folder and file.
                    ' For example, "D:\Daten\MB.accdb" gives "D:\Daten", with no trailing
                    ' backslash unlike the paths above, and "MB.accdb" in the next row.
                    itmID = .Items.Add("Dateipfad der Datenbank", IO.Path.GetDirectoryName(_App.NetObjects.Access.GetFileName(_App.Database.OLEDBConnection)), False, cKategorieDBMSAccess, "Dateipfad der Datenbank", True)
                    .Items(itmID).DefaultValue = .Items(itmID).Value

                    .Refresh()
                    System.Windows.Forms.Application.DoEvents()
                    itmID = .Items.Add("Dateiname der Datenbank", IO.Path.GetFileName(_App.NetObjects.Access.GetFileName(_App.Database.OLEDBConnection)), False, cKategorieDBMSAccess, "Dateiname der Datenbank", True)
                    .Items(itmID).DefaultValue = .Items(itmID).Value

                ' SQL Server and Oracle share one branch. Unlike Access, they can also show the
                ' server and instance names.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer, NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                    If Not tDataBaseInfos.DataBaseManagementsystem Is Nothing Then
                        .Refresh()
                        System.Windows.Forms.Application.DoEvents()
                        itmID = .Items.Add("Datenbankmanagementsystem", tDataBaseInfos.DataBaseManagementsystem, False, cKategorieDBMS, "Verwendetes Datenbankmanagementsystem", True)
                        .Items(itmID).DefaultValue = .Items(itmID).Value
                    End If

                    If Not tDataBaseInfos.DataBaseVersion Is Nothing Then
                        .Refresh()
                        System.Windows.Forms.Application.DoEvents()
                        itmID = .Items.Add("Version", tDataBaseInfos.DataBaseVersion, False, cKategorieDBMS, "Version des verwendeten Datenbankmanagementsystem", True)
                        .Items(itmID).DefaultValue = .Items(itmID).Value
                    End If

                    ' Server and instance names appear only when the host sets ShowServerName;
                    ' each still needs a non-Nothing value.
                    If ShowServerName Then
                        If Not tDataBaseInfos.DataBaseServerName Is Nothing Then
                            .Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            itmID = .Items.Add("Server-Name", tDataBaseInfos.DataBaseServerName, False, cKategorieDBMS, "Name des Datenbankservers", True)
                            .Items(itmID).DefaultValue = .Items(itmID).Value
                        End If

                        If Not tDataBaseInfos.DataBaseInstanceName Is Nothing Then
                            .Refresh()
                            System.Windows.Forms.Application.DoEvents()
                            itmID = .Items.Add("Server-Instanz", tDataBaseInfos.DataBaseInstanceName, False, cKategorieDBMS, "Name der Datenbankserverinstanz", True)
                            .Items(itmID).DefaultValue = .Items(itmID).Value
                        End If
                    End If

            End Select

            ' From here on the rows are outside the Select and apply to every DBMS. In Visual
            ' Basic, string comparison treats Nothing like "", so a missing value is skipped just
            ' like an empty one.
            If tDataBaseInfos.DataBaseSchema <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Datenbank-Schema", tDataBaseInfos.DataBaseSchema, False, cKategorieDBMS, "Datenbank-Schema", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
            End If

            If tDataBaseInfos.DataBaseName <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Datenbank-Name", tDataBaseInfos.DataBaseName, False, cKategorieDBMS, "Datenbank-Name", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
            End If

            ' Trim makes a name made only of spaces count as no filter table.
            If _App.Database.FilterTable.Trim <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Temporäre Benutzertabelle (tblDaten)", _App.Database.FilterTable, False, cKategorieDBMS, "Temporäre Benutzertabelle (tblDaten)", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
            End If

            If _App.Database.FilterTableOrte.Trim <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Temporäre Benutzertabelle (tblGeometrie)", _App.Database.FilterTableOrte, False, cKategorieDBMS, "Temporäre Benutzertabelle (tblGeometrie)", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
            End If

            ' The status, size and log rows below all follow one pattern: a row appears only when
            ' the info object delivered non-empty text, and that text is shown unchanged without
            ' parsing or unit conversion.
            If tDataBaseInfos.DataBaseStatus <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Datenbankstatus", tDataBaseInfos.DataBaseStatus, False, cKategorieDBMS, "Datenbankstatus", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.DataBaseSize <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Aktuelle Datenbankgröße", tDataBaseInfos.DataBaseSize, False, cKategorieDBMS, "Aktuelle Datenbankgröße", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.DataBaseSize_Max <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Maximale Datenbankgröße", tDataBaseInfos.DataBaseSize_Max, False, cKategorieDBMS, "Maximale Datenbankgröße", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.DataBaseSize_UnallocatedSpace <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Nicht zugeordneter Speicher", tDataBaseInfos.DataBaseSize_UnallocatedSpace, False, cKategorieDBMS, "Nicht zugeordneter Speicher", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.LogFileSize <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Aktuelle Größe Transaktionsprotokoll", tDataBaseInfos.LogFileSize, False, cKategorieDBMS, "Aktuelle Größe Transaktionsprotokoll", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.LogFileSize_Max <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Maximale Größe Transaktionsprotokoll", tDataBaseInfos.LogFileSize_Max, False, cKategorieDBMS, "Maximale Größe Transaktionsprotokoll", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            ' The four index statistics are passed through as text in the same way; none of them
            ' is checked against a threshold here.
            If tDataBaseInfos.IndexesToRebuild <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Indizes: Anzahl der zu optimierenden Indizes", tDataBaseInfos.IndexesToRebuild, False, cKategorieDBMS, "Indizes: Anzahl der zu optimierenden Indizes", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.IndexesMaxFragmentation <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Indizes: Maximaler Fragmentierungsgrad", tDataBaseInfos.IndexesMaxFragmentation, False, cKategorieDBMS, "Indizes: Maximaler Fragmentierungsgrad", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.IndexesMaxPages <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Indizes: Maximale Seitenanzahl", tDataBaseInfos.IndexesMaxPages, False, cKategorieDBMS, "Indizes: Maximale Seitenanzahl", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            If tDataBaseInfos.IndexesMaxExtent <> "" Then
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
                itmID = .Items.Add("Indizes: Maximaler Extent", tDataBaseInfos.IndexesMaxExtent, False, cKategorieDBMS, "Indizes: Maximaler Extent", True)
                .Items(itmID).DefaultValue = .Items(itmID).Value
                .Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If

            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Anzahl Datensätze"

            ' Each count row calls DCount over "*" with an optional WHERE text, on the shared
            ' connection, timeout and transaction. NZ turns a null result into 0. Format "##,##0"
            ' adds group separators and always shows at least one digit, so 1234567 shows as
            ' "1,234,567" in an English locale and 0 shows as "0".
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen", Format(Anzahl, "##,##0"), False, cKategorieAnzahlDS, "Anzahl Beobachtungen in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Observers and places exclude rows whose Flag_Deleted is set, while the observation
            ' count above includes every row in tblDaten.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachter", Format(Anzahl, "##,##0"), False, cKategorieAnzahlDS, "Anzahl Beobachter in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Deleted=0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Orte und Gebiete", Format(Anzahl, "##,##0"), False, cKategorieAnzahlDS, "Anzahl Orte und Gebiete in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Anzahl Datensätze BatBase"

            ' BatBase rows are those with ID_AddIn 13, split by ID_Fundtyp 540 against everything
            ' else. Under SQL rules "<> 540" does not match NULL, so a row with NULL ID_Fundtyp
            ' falls into neither count.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 13 AND ID_Fundtyp=540", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beringungen", Format(Anzahl, "##,##0"), False, cKategorieBatBase, "Anzahl BatBase-Beringungen in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 13 AND ID_Fundtyp <> 540", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Wiederfunde", Format(Anzahl, "##,##0"), False, cKategorieBatBase, "Anzahl BatBase-Wiederfunde in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Shown under the BatBase category as ringers, selected by person type 1; the BirdBase
            ' section uses types 4 and 5 for its own rows.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND (ID_Personentyp = 1)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beringer", Format(Anzahl, "##,##0"), False, cKategorieBatBase, "Anzahl Beringer in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Counts rows of tblGeometrieOrtstypen with this place type, not rows of tblGeometrie,
            ' and does not check Flag_Deleted.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "ID_Ortstyp = 22", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beringungsorte", Format(Anzahl, "##,##0"), False, cKategorieBatBase, "Anzahl Beringungsorte in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Anzahl Datensätze BirdBase"

            ' Same split as the BatBase block, but for ID_AddIn 14.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 14 AND ID_Fundtyp = 540", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beringungen", Format(Anzahl, "##,##0"), False, cKategorieBirdBase, "Anzahl BirdBase-Beringungen in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 14 AND ID_Fundtyp <> 540", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Wiederfunde", Format(Anzahl, "##,##0"), False, cKategorieBirdBase, "Anzahl BirdBase-Wiederfunde in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND ID_Personentyp=4", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beringer", Format(Anzahl, "##,##0"), False, cKategorieBirdBase, "Anzahl Beringer in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Deleted=0 AND ID_Personentyp=5", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Finder", Format(Anzahl, "##,##0"), False, cKategorieBirdBase, "Anzahl Finder in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' A place-type row matching either 28 or 29 is counted once. The label says only
            ' "Beringungsorte", while the description also names finding places.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "ID_Ortstyp IN (28,29)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beringungsorte", Format(Anzahl, "##,##0"), False, cKategorieBirdBase, "Anzahl Beringungs- und Fundorte in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Anzahl Datensätze pro Kategorie"

            ' One row per ID_Kategorie from 1 to 7. Observations with any other category or with
            ' NULL appear in none of these rows, so their sum can be lower than the total number
            ' of observations above.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Amphibien/Reptilien", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Amphibien/Reptilien« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 2", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Fische", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Fische« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 3", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Säugetiere", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Säugetiere« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 4", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Vögel", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Vögel« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 5", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Wirbellose", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Wirbellose« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 6", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Pflanzen", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Pflanzen« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 7", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Pilze/Flechten", Format(Anzahl, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Pilze/Flechten« in der aktuellen Datenbank", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Datensätze ohne Probleme"

            ' The quality rows count observations with missing data. A NULL date counts here,
            ' while date placeholders stored as real values do not.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Datum IS NULL", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen ohne konkretes Datum", Format(Anzahl, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne konkretes Datum", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' A row counts as lacking coordinates when either axis is NULL or 0. For example, x =
            ' 8.5 with y = 0 is counted, because a single bad axis is enough.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "(xWGS84 IS NULL Or xWGS84 = 0 OR yWGS84 IS NULL Or yWGS84 = 0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen ohne Koordinaten", Format(Anzahl, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne Koordinaten", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Map sheet and quadrant are tested separately, so a row with a sheet but no quadrant
            ' appears only in the quadrant count.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "(MTB IS NULL Or MTB = 0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen ohne MTB", Format(Anzahl, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne Messtischblatt", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "(MTBQ IS NULL Or MTBQ = 0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen ohne Quadrant", Format(Anzahl, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne Quadrant", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Diverses"

            ' Trash and deleted-record tables are counted in full, with no criteria.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen im Papierkorb", Format(Anzahl, "##,##0"), False, cKategorieDiverses, "Beobachtungen im Papierkorb", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Gelöschte Datensätze (verschiedene Entitäten)", Format(Anzahl, "##,##0"), False, cKategorieDiverses, "Gelöschte Datensätze (verschiedene Entitäten)", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' DMax on the creation date. On an empty table NZ gives 0, which becomes the text "0";
            ' IsDate does not accept that as a date, so the row shows "konnte nicht ermittelt
            ' werden" instead.
            ItemValue = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "Date_Create", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            If IsDate(ItemValue) Then
                itmID = .Items.Add("Zuletzt erstellte Beobachtung", ItemValue, False, cKategorieDiverses, "Zuletzt erstellte Beobachtung", True)
            Else
                itmID = .Items.Add("Zuletzt erstellte Beobachtung", "konnte nicht ermittelt werden", False, cKategorieDiverses, "Zuletzt erstellte Beobachtung", True)
            End If
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            .Refresh()
            System.Windows.Forms.Application.DoEvents()

#End Region

#Region "Cloud-Synchronisation"

            ' The three cloud rows count records with Flag_Service = 1 in observations, places and
            ' observers. Deleted observers or places are not excluded here.
            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Flag_Service=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachtungen, die für Cloud-Synchronisation markiert sind", Format(Anzahl, "##,##0"), False, cKategorieCloud, "Beobachtungen, die für die Cloud-Synchronisation markiert sind", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Service=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Orte und Gebiete, die für Cloud-Synchronisation markiert sind", Format(Anzahl, "##,##0"), False, cKategorieCloud, "Orte und Gebiete, die für die Cloud-Synchronisation markiert sind", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            Anzahl = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Service=1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), 0)
            itmID = .Items.Add("Beobachter, die für Cloud-Synchronisation markiert sind", Format(Anzahl, "##,##0"), False, cKategorieCloud, "Beobachter, die für die Cloud-Synchronisation markiert sind", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()


#End Region

#Region "Benutzer"

            ' User name and group come from the logged-on user object. The group enum is shown
            ' through its description text rather than its member name.
            ItemValue = _App.User.UserName
            itmID = .Items.Add("Angemeldeter Benutzer", ItemValue, False, cKategorieUser, "Angemeldeter Benutzer", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ItemValue = clsEnums.GetEnumDescription(_App.User.UserGroup)
            itmID = .Items.Add("Benutzergruppe", ItemValue, False, cKategorieUser, "Benutzergruppe", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            ' Each right is turned into "Ja"/"Nein" with an If block; the result is the same as
            ' the IIf rows above.
            If _App.UserRights.AllowLockItems Then
                ItemValue = "Ja"
            Else
                ItemValue = "Nein"
            End If
            itmID = .Items.Add("Berechtigung für Änderungsschutz", ItemValue, False, cKategorieUser, "Berechtigung für Änderungsschutz", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            If _App.UserRights.AllowEditFFHOrte Then
                ItemValue = "Ja"
            Else
                ItemValue = "Nein"
            End If
            itmID = .Items.Add("Berechtigung für FFH-Monitoring Orte", ItemValue, False, cKategorieUser, "Berechtigung für FFH-Monitoring Orte", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            If _App.UserRights.AllowEditBatBaseOrte Then
                ItemValue = "Ja"
            Else
                ItemValue = "Nein"
            End If
            itmID = .Items.Add("Berechtigung für BatBase (Fledermausmarkierungzentrale)", ItemValue, False, cKategorieUser, "Berechtigung für BatBase (Fledermausmarkierungzentrale)", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value
            .Refresh()
            System.Windows.Forms.Application.DoEvents()

            If _App.UserRights.AllowEditBirdBaseOrte Then
                ItemValue = "Ja"
            Else
                ItemValue = "Nein"
            End If
            ' This last item is not refreshed on its own; the DoEvents after GetTrigger covers it.
            itmID = .Items.Add("Berechtigung für BirdBase (Beringungszentrale)", ItemValue, False, cKategorieUser, "Berechtigung für BirdBase", True)
            .Items(itmID).DefaultValue = .Items(itmID).Value

#End Region

            ' Set after all items are in place, so the final layout is sorted by category with the
            ' toolbar hidden, whatever the user might have switched.
            .ToolbarVisible = False
            .PropertySort = PropertySort.Categorized
        End With

#Region "Trigger"

        ' Runs outside the With block and adds to the same grid after the fixed rows, so trigger
        ' rows come last and are not counted by the more-than-20 check in a later call until it
        ' runs again.
        GetTrigger()

#End Region

        ' Resets the cursor only on this success path; the early returns above leave the cursor as
        ' it was.
        Me.UseWaitCursor = False
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()

        Return True
    End Function

    ''' <summary>
    ''' Reads the trigger catalog for SQL Server or Oracle and adds one row per trigger named
    ''' "trigger (table) ", with the value "enabled" or "disabled". Access and any other DBMS add
    ''' nothing. The result is True on every path, so callers cannot tell whether rows were added.
    ''' </summary>
    Private Function GetTrigger() As Boolean
        Dim DS As DataSet = Nothing
        Dim SQL As String
        Dim triggerName As String
        Dim TableName As String
        Dim IsDisabled As Boolean
        Dim Value As String
        Dim itmID As Integer

        Select Case _App.Database.DBMS

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                ' The inner join on parent_id gives each trigger the name of its table. Triggers
                ' whose parent is the database itself have no matching object row and so are left
                ' out.
                SQL = "SELECT sys.triggers.name AS TriggerName, sys.triggers.is_disabled, sys.objects.name AS TableName FROM sys.triggers INNER JOIN sys.objects ON sys.triggers.parent_id = sys.objects.object_id"
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If Not DS Is Nothing Then
                    ' An empty result adds no rows, and no placeholder row is shown for it.
                    If DS.Tables(0).Rows.Count > 0 Then
                        For Each DR As DataRow In DS.Tables(0).Rows
                            triggerName = DR("TriggerName")
                            TableName = DR("TableName")
                            ' A NULL is_disabled is treated as 1, so a trigger whose state is
                            ' unknown is shown as disabled. For example, is_disabled = 0 gives
                            ' False and "enabled".
                            IsDisabled = NORNERIO.Standard.Components.clsGlobalFunctions.NZ(DR("is_disabled"), 1)
                            Value = IIf(IsDisabled = False, "enabled", "disabled")
                            ' Adding the table name keeps triggers with the same name on different
                            ' tables apart. The trailing space is part of the item name.
                            triggerName = triggerName & " (" & TableName & ") "
                            itmID = AKPropertyGrid.Items.Add(triggerName, Value, False, cKategorieTrigger, "Datenbanktrigger", True)
                            AKPropertyGrid.Items(itmID).DefaultValue = AKPropertyGrid.Items(itmID).Value
                            AKPropertyGrid.Refresh()
                            System.Windows.Forms.Application.DoEvents()
                        Next
                    End If
                End If

            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle
                ' USER_TRIGGERS lists only the triggers owned by the connected user's schema, with
                ' STATUS holding ENABLED or DISABLED.
                SQL = "SELECT * FROM USER_TRIGGERS"
                DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, SQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True, 0)
                If Not DS Is Nothing Then
                For Each DR As DataRow In DS.Tables(0).Rows
                    triggerName = DR("TRIGGER_NAME").ToString
                    TableName = DR("TABLE_NAME").ToString
                    Value = DR("STATUS").ToString
                    ' Only text exactly equal to "ENABLED" maps to "enabled". Any other text,
                    ' including an empty string from a NULL status, becomes "disabled".
                    Value = IIf(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(Value, "DISABLED".ToUpper) = "ENABLED".ToUpper, "enabled", "disabled")
                    triggerName = triggerName & " (" & TableName & ") "
                    itmID = AKPropertyGrid.Items.Add(triggerName, Value, False, cKategorieTrigger, "Datenbanktrigger", True)
                    AKPropertyGrid.Items(itmID).DefaultValue = AKPropertyGrid.Items(itmID).Value
                    AKPropertyGrid.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                Next
                End If

        End Select

        Return True
    End Function

#End Region

#Region "Events"

    ''' <summary>
    ''' Makes the grid effectively read-only. Any edit is put straight back to the DefaultValue
    ''' copied right after each Items.Add, so an item added without that copy would be reset to an
    ''' unset default.
    ''' </summary>
    Private Sub AKPropertyGrid_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles AKPropertyGrid.PropertyValueChanged
        Dim PropDescriptor As NORNERIO.Standard.PropertyGridEx.CustomProperty.CustomPropertyDescriptor = e.ChangedItem.PropertyDescriptor
        PropDescriptor.CustomProperty.value = PropDescriptor.CustomProperty.defaultvalue
    End Sub

    ''' <summary>
    ''' The timer is switched off before filling. Without that, further ticks, which can also be
    ''' processed during FillGrid's DoEvents calls, would start FillGrid again while it is still
    ''' running.
    ''' </summary>
    Private Sub tmrLoadData_Tick(sender As Object, e As System.EventArgs) Handles tmrLoadData.Tick
        tmrLoadData.Enabled = False
        FillGrid()
    End Sub

#End Region

End Class
