' Shows facts about the open database in a categorized property grid: application and reference
' list versions, DBMS details, record counts, data quality counts, cloud sync counts, user details
' and rights, and, for SQL Server and Oracle, trigger states. A caller sets Application, through
' the constructor or the property, optionally sets ShowServerName, and then calls LoadData.
' LoadData arms a short timer, and the timer's tick calls FillGrid, which builds the rows one at a
' time from database queries and then appends trigger rows through GetTrigger. Every row stores
' its value as its default, and the value-changed handler writes that default back, so edits made
' in the grid do not stay. The grid's item count also serves as the loaded flag that stops later
' loads from rebuilding the rows.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components.clsAccess
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports NORNERIO.Standard.GIS
Imports System.IO
Imports System.Text
Public Class ctlDBInfo

    ''' <summary>
    ''' Set only through the Application property. It stays Nothing when the parameterless
    ''' constructor is used and the property is never assigned, and FillGrid then returns False
    ''' without adding any rows.
    ''' </summary>
    Private _App As clsApplication = Nothing
    ''' <summary>
    ''' Built lazily by the Application setter from the same application object. FillGrid reads the
    ''' reference list version and the biotope list name and version from it.
    ''' </summary>
    Private _Options As clsOptions = Nothing
    ''' <summary>
    ''' Read only inside the SQL Server and Oracle branch of FillGrid. It decides whether the server
    ''' name and instance rows appear, and it has no effect on Access databases.
    ''' </summary>
    Private _IsShowServerName As Boolean = False

    ''' <summary>
    ''' The letter prefixes A to K decide the order of the groups, because the grid is switched to
    ''' categorized sorting and sorts the category names as text, so "A:" comes before "B:". A new
    ''' category needs a prefix that places it correctly among these.
    ''' </summary>
    Private Const cKategorieDatenbank As String = "A: Datenbankinformationen"
    Private Const cKategorieDBMS As String = "B: Informationen zum Datenbank-Server"
    ''' <summary>
    ''' This shares the "B:" prefix with cKategorieDBMS but has a different name, so it forms a
    ''' group of its own. Only the Access branch uses it, for the DBMS, version, path and file name
    ''' rows.
    ''' </summary>
    Private Const cKategorieDBMSAccess As String = "B: Informationen zum Datenbankmanagementsystem"
    Private Const cKategorieAnzahlDS As String = "C: Anzahl Datensätze"
    Private Const cKategorieBatBase As String = "D: Anzahl Datensätze BatBase"
    Private Const cKategorieAnzahlKat As String = "E: Anzahl Beobachtungen pro Kategorie"
    Private Const cKategorieQualitaet As String = "F: Datenqualität"
    Private Const cKategorieTrigger As String = "G: Datenbank-Trigger"
    Private Const cKategorieDiverses As String = "H: Weitere Informationen"
    Private Const cKategorieCloud As String = "I: Cloud-Informationen"
    Private Const cKategorieUser As String = "K: Benutzer-Informationen"

    ''' <summary>
    ''' Takes effect only when FillGrid actually rebuilds the rows. Changing it after the grid is
    ''' filled changes nothing on screen.
    ''' </summary>
    Public Property ShowServerName As Boolean
        Get
            Return _IsShowServerName
        End Get
        Set(ByVal value As Boolean)
            _IsShowServerName = value
        End Set
    End Property

    Public Property Application As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal value As clsApplication)
            _App = value
            If _Options Is Nothing Then
                _Options = New clsOptions(_App)
            Else
                _Options.Application = _App
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assigns through the property, not the field, so the options object is created as well.
    ''' Assigning _App directly would leave _Options Nothing, and FillGrid would then fail on its
    ''' second row.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        InitializeComponent()
        Me.Application = Application
    End Sub

    ''' <summary>
    ''' Leaves Application unset. The caller must assign it before LoadData has any effect,
    ''' otherwise FillGrid just returns False.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Defers the fill by 300 ms through the timer instead of calling FillGrid directly. The call
    ''' returns at once, and the control can show itself before the blocking queries start.
    ''' </summary>
    Public Sub LoadData()
        tmrLoadData.Interval = 300
        tmrLoadData.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds every row of the grid on the UI thread. Each database call blocks, and the Refresh
    ''' and DoEvents after each row let the rows appear one by one. Returns False when no
    ''' Application is set or when any step throws. After a failure the grid is emptied and the error is shown.
    ''' </summary>
    Private Function FillGrid() As Boolean
        Dim i As Integer = 0
        Dim ID As Integer = 0
        Dim Value As String = ""
        Dim AccessDBInfos As New DataBaseInfos
        Dim newCoordinateSystem As clsCoordinateSystem
        Dim newCoordinateSystems As clsRefSystemCoords
        Dim sText As New StringBuilder

        ' This guard is the only thing that stops a rebuild. Once the grid holds more than 20
        ' items, later LoadData calls keep the existing rows. A failed fill leaves the grid empty, so
        ' the next call rebuilds it. Changes to ShowServerName or Application made
        ' after that point are not shown.
        If AKPropertyGrid.Items.Count > 20 Then
            Return True
        End If

        Try
            ' The Finally block still runs after this early return, so it resets the cursor even
            ' though no wait cursor was set.
            If _App Is Nothing Then Return False

            Me.UseWaitCursor = True
            Me.Cursor = Cursors.WaitCursor
            ' Lets the wait cursor appear before the first blocking database call holds up the
            ' message loop.
            Windows.Forms.Application.DoEvents()

            With AKPropertyGrid
                .ShowCustomProperties = True
                ' The cast reaches the sorting and toolbar settings of the base PropertyGrid.
                ' Categorized sorting is what turns the letter prefixes of the category constants
                ' into the display order.
                CType(AKPropertyGrid, PropertyGrid).PropertySort = PropertySort.Categorized
                CType(AKPropertyGrid, PropertyGrid).ToolbarVisible = False
                ' Past the guard the grid holds at most 20 items, for example the rows left from a
                ' fill that stopped early. They are dropped here so that no row appears twice.
                .Items.Clear()

                ' Versionsnummer
                Value = _App.Version.Version_Major & "." & _App.Version.Version_Minor & ".0." & _App.Version.Version_Revision
                ' Items.Add returns the index of the new row. The next line uses that index to
                ' copy the value into DefaultValue, which the PropertyValueChanged handler later
                ' restores. The same pair of lines follows every row added in this file.
                i = .Items.Add("Versionsnummer MultiBaseCS", Value, False, cKategorieDatenbank, "Versionsnummer der Anwendung", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Referenzlisten-Version
                i = .Items.Add("Referenzlisten-Version", _Options.RefListVersion, False, cKategorieDatenbank, "Versionsnummer der verwendeten Referenzliste", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Tabellenversion MultiBaseCS
                i = .Items.Add("Tabellenversion der aktuellen Datenbank", _App.Database.DataBaseTableVersion, False, cKategorieDatenbank, "Tabellenversion der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Tabellenversion Application
                i = .Items.Add("Interne Tabellenversion von MultiBaseCS", _App.Database.ApplicationTableVersion, False, cKategorieDatenbank, "Interne Tabellenversion von MultiBaseCS", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Name der Biotoptypenliste
                Value = _Options.Biotopliste_Name
                ' An empty list name shows a placeholder text instead. The version row below is
                ' then left out entirely, not shown as empty.
                If Value = "" Then
                    Value = "keine Biotoptypenliste hinterlegt"
                End If
                i = .Items.Add("Name der Biotoptypenliste", Value, False, cKategorieDatenbank, "Name der Biotoptypenliste", True)
                .Items(i).DefaultValue = .Items(i).Value

                If _Options.Biotopliste_Name <> "" Then
                    ' Version der Biotoptypenliste
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                    i = .Items.Add("Version der Biotoptypenliste", _Options.Biotopliste_Version, False, cKategorieDatenbank, "Version der Biotoptypenliste", True)
                    .Items(i).DefaultValue = .Items(i).Value

                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                End If

                Windows.Forms.Application.DoEvents()

                ' The DBMS details are queried once. The single result feeds both DBMS branches
                ' and also the schema, name and size rows that follow the Select.
                AccessDBInfos = _App.NetObjects.Access.GetDataBaseInfo(_App.Database.OLEDBConnection, "MultiBaseCS", _App.Database.OLEDBTransaction)
                ' Only Access, SQL Server and Oracle add DBMS rows. Any other DBMS value adds none
                ' here, but the rows after the Select are still added.
                Select Case _App.Database.DBMS

                    Case eDBMS.DBMS_Access
                        ' Datenbankmanagementsystem
                        If AccessDBInfos.DataBaseManagementsystem IsNot Nothing Then
                            .Refresh()
                            Windows.Forms.Application.DoEvents()
                            i = .Items.Add("Datenbankmanagementsystem", AccessDBInfos.DataBaseManagementsystem, False, cKategorieDBMSAccess, "Verwendetes Datenbankmanagementsystem", True)
                            .Items(i).DefaultValue = .Items(i).Value
                        End If

                        ' Datenbankmanagementsystem Version
                        If AccessDBInfos.DataBaseVersion IsNot Nothing Then
                            .Refresh()
                            Windows.Forms.Application.DoEvents()
                            i = .Items.Add("Version", AccessDBInfos.DataBaseVersion, False, cKategorieDBMSAccess, "Version des verwendeten Datenbankmanagementsystem", True)
                            .Items(i).DefaultValue = .Items(i).Value
                        End If

                        ' Dateipfad der Datenbank
                        .Refresh()
                        Windows.Forms.Application.DoEvents()
                        ' The file name is split into folder and name with System.IO.Path, so
                        ' "D:\data\mb.accdb" shows "D:\data" here and "mb.accdb" in the next row.
                        i = .Items.Add("Dateipfad der Datenbank", Path.GetDirectoryName(_App.NetObjects.Access.GetFileName(_App.Database.OLEDBConnection)), False, cKategorieDBMSAccess, "Dateipfad der Datenbank", True)
                        .Items(i).DefaultValue = .Items(i).Value

                        ' Dateiname der Datenbank
                        .Refresh()
                        Windows.Forms.Application.DoEvents()
                        i = .Items.Add("Dateiname der Datenbank", Path.GetFileName(_App.NetObjects.Access.GetFileName(_App.Database.OLEDBConnection)), False, cKategorieDBMSAccess, "Dateiname der Datenbank", True)
                        .Items(i).DefaultValue = .Items(i).Value

                    Case eDBMS.DBMS_MSSQL, eDBMS.DBMS_Oracle

                        ' Datenbankmanagementsystem
                        If AccessDBInfos.DataBaseManagementsystem IsNot Nothing Then
                            .Refresh()
                            Windows.Forms.Application.DoEvents()
                            i = .Items.Add("Datenbankmanagementsystem", AccessDBInfos.DataBaseManagementsystem, False, cKategorieDBMS, "Verwendetes Datenbankmanagementsystem", True)
                            .Items(i).DefaultValue = .Items(i).Value
                        End If

                        ' Datenbankmanagementsystem Version
                        If AccessDBInfos.DataBaseVersion IsNot Nothing Then
                            .Refresh()
                            Windows.Forms.Application.DoEvents()
                            i = .Items.Add("Version", AccessDBInfos.DataBaseVersion, False, cKategorieDBMS, "Version des verwendeten Datenbankmanagementsystem", True)
                            .Items(i).DefaultValue = .Items(i).Value
                        End If

                        ' The server name and instance rows are added only when the caller asked
                        ' for them through ShowServerName, and then only when a value was
                        ' reported.
                        If _IsShowServerName = True Then
                            ' Server-Name
                            If AccessDBInfos.DataBaseServerName IsNot Nothing Then
                                .Refresh()
                                Windows.Forms.Application.DoEvents()
                                i = .Items.Add("Server-Name", AccessDBInfos.DataBaseServerName, False, cKategorieDBMS, "Name des Datenbankservers", True)
                                .Items(i).DefaultValue = .Items(i).Value
                            End If

                            ' Server-Instanz
                            If AccessDBInfos.DataBaseInstanceName IsNot Nothing Then
                                .Refresh()
                                Windows.Forms.Application.DoEvents()
                                i = .Items.Add("Server-Instanz", AccessDBInfos.DataBaseInstanceName, False, cKategorieDBMS, "Name der Datenbankserverinstanz", True)
                                .Items(i).DefaultValue = .Items(i).Value
                            End If
                        End If

                End Select

                ' Datenbank-Schema
                If AccessDBInfos.DataBaseSchema <> "" Then
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                    i = .Items.Add("Datenbank-Schema", AccessDBInfos.DataBaseSchema, False, cKategorieDBMS, "Datenbank-Schema", True)
                    .Items(i).DefaultValue = .Items(i).Value
                End If

                ' Datenbank-Name
                If AccessDBInfos.DataBaseName <> "" Then
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                    i = .Items.Add("Datenbank-Name", AccessDBInfos.DataBaseName, False, cKategorieDBMS, "Datenbank-Name", True)
                    .Items(i).DefaultValue = .Items(i).Value
                End If

                ' Temporäre Benutzertabelle
                If _App.Database.FilterTable.Trim <> "" Then
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                    i = .Items.Add("Temporäre Benutzertabelle", _App.Database.FilterTable, False, cKategorieDBMS, "Temporäre Benutzertabelle", True)
                    .Items(i).DefaultValue = .Items(i).Value
                End If

                ' Aktuelle Datenbankgröße
                If AccessDBInfos.DataBaseSize <> "" Then
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                    i = .Items.Add("Aktuelle Datenbankgröße", AccessDBInfos.DataBaseSize, False, cKategorieDBMS, "Aktuelle Datenbankgröße", True)
                    .Items(i).DefaultValue = .Items(i).Value

                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                End If

                ' Nicht zugeordneter Speicher
                If AccessDBInfos.DataBaseSize_UnallocatedSpace <> "" Then
                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                    i = .Items.Add("Nicht zugeordneter Speicher", AccessDBInfos.DataBaseSize_UnallocatedSpace, False, cKategorieDBMS, "Nicht zugeordneter Speicher", True)
                    .Items(i).DefaultValue = .Items(i).Value

                    .Refresh()
                    Windows.Forms.Application.DoEvents()
                End If

                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen (in Daten)
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                ' Format with "##,##0" groups the digits with the current culture's separator, so
                ' 1234567 shows as "1,234,567" under an English culture or "1.234.567" under a
                ' German one, and zero shows as "0".
                i = .Items.Add("Beobachtungen", Format(ID, "##,##0"), False, cKategorieAnzahlDS, "Anzahl Beobachtungen in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachter
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "(Flag_Deleted = 0  OR Flag_Deleted IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachter", Format(ID, "##,##0"), False, cKategorieAnzahlDS, "Anzahl Beobachter in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Orte und Gebiete
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Orte und Gebiete", Format(ID, "##,##0"), False, cKategorieAnzahlDS, "Anzahl Orte und Gebiete in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beringungen
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 13 AND Flag_Beringung = 1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beringungen", Format(ID, "##,##0"), False, cKategorieBatBase, "Anzahl BatBase-Beringungen in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Wiederfunde
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_AddIn = 13 AND Flag_Beringung = 0", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Wiederfunde", Format(ID, "##,##0"), False, cKategorieBatBase, "Anzahl BatBase-Wiederfunde in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beringer
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "(ID_Personentyp = 1)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beringer", Format(ID, "##,##0"), False, cKategorieBatBase, "Anzahl Beringer in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beringungsorte
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrieOrtstypen", "ID_Ortstyp = 22", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beringungsorte", Format(ID, "##,##0"), False, cKategorieBatBase, "Anzahl Beringungsorte in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Amphibien/Reptilien
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 1", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Amphibien/Reptilien", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Amphibien/Reptilien« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Fische
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 2", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Fische", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Fische« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Säugetiere
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 3", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Säugetiere", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Säugetiere« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Vögel
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 4", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Vögel", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Vögel« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Wirbellose
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 5", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Wirbellose", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Wirbellose« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Pflanzen
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 6", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Pflanzen", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Pflanzen« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Pilze/Flechten
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "ID_Kategorie = 7", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Pilze/Flechten", Format(ID, "##,##0"), False, cKategorieAnzahlKat, "Anzahl Beobachtungen der Kategorie »Pilze/Flechten« in der aktuellen Datenbank", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen ohne konkretes Datum
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Datum IS NULL", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachtungen ohne konkretes Datum", Format(ID, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne konkretes Datum", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen ohne Koordinaten
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "(xWGS84 IS NULL Or xWGS84 = 0 OR yWGS84 IS NULL Or yWGS84 = 0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachtungen ohne Koordinaten", Format(ID, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne Koordinaten", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen ohne MTB
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "(MTB IS NULL Or MTB = 0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachtungen ohne MTB", Format(ID, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne Messtischblatt", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen ohne Quadrant
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "(MTBQ IS NULL Or MTBQ = 0)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachtungen ohne Quadrant", Format(ID, "##,##0"), False, cKategorieQualitaet, "Anzahl Beobachtungen ohne Quadrant", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen im Papierkorb
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblTrash", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachtungen im Papierkorb", Format(ID, "##,##0"), False, cKategorieDiverses, "Beobachtungen im Papierkorb", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Gelöschte Datensätze (verschiedene Entitäten)
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDeletedRecords", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Gelöschte Datensätze (verschiedene Entitäten)", Format(ID, "##,##0"), False, cKategorieDiverses, "Gelöschte Datensätze (verschiedene Entitäten)", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Zuletzt erstellte Beobachtung
                Value = NZ(_App.NetObjects.Access.DMax(_App.Database.OLEDBConnection, "Date_Create", "tblDaten", "", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                If IsDate(Value) Then
                    i = .Items.Add("Zuletzt erstellte Beobachtung", Value, False, cKategorieDiverses, "Zuletzt erstellte Beobachtung", True)
                Else
                    i = .Items.Add("Zuletzt erstellte Beobachtung", "konnte nicht ermittelt werden", False, cKategorieDiverses, "Zuletzt erstellte Beobachtung", True)
                End If
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Referenzsysteme für Geofeatures
                newCoordinateSystems = New clsRefSystemCoords(_App)

                ' Names are joined by ", ", and the first one gets no separator because the buffer
                ' is still blank. Two systems named A and B give "A, B", and an empty list gives
                ' the placeholder text.
                sText.Clear()
                If newCoordinateSystems.StdEPSGs.Count > 0 Then
                    For Each EPSG As Integer In newCoordinateSystems.StdEPSGs
                        ' Each EPSG code gets its own coordinate system object, and only its Name
                        ' is used for the row.
                        newCoordinateSystem = New clsCoordinateSystem(EPSG)
                        If sText.ToString.Trim = "" Then
                            sText.Append(newCoordinateSystem.Name)
                        Else
                            sText.Append(String.Concat(", ", newCoordinateSystem.Name))
                        End If
                    Next
                Else
                    sText.Append("kein Referenzsystem festgelegt")
                End If

                i = .Items.Add("Referenzsystem für Geofeatures", sText.ToString, False, cKategorieQualitaet, "Referenzsystem für Geofeatures", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' zu berechnende Geofeatures (Daten)
                ID = newCoordinateSystems.Count_ToWork_Daten(0)
                i = .Items.Add("zu berechnende Geofeatures (Beobachtungen)", Format(ID, "##,##0"), False, cKategorieQualitaet, "Beobachtungen ohne gültiges Geofeature", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' zu berechnende Geofeatures (Papierkorb)
                ID = newCoordinateSystems.Count_ToWork_Trash(0)
                i = .Items.Add("zu berechnende Geofeatures (Papierkorb)", Format(ID, "##,##0"), False, cKategorieQualitaet, "Beobachtungen ohne gültiges Geofeature", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachtungen, die für die Cloud-Synchronisation markiert sind
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblDaten", "Flag_Service IN (1, -1)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachtungen, die für Cloud-Synchronisation markiert sind", Format(ID, "##,##0"), False, cKategorieCloud, "Beobachtungen, die für die Cloud-Synchronisation markiert sind", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Orte und Gebiete, die für die Cloud-Synchronisation markiert sind
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblGeometrie", "Flag_Service IN (1, -1)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Orte und Gebiete, die für Cloud-Synchronisation markiert sind", Format(ID, "##,##0"), False, cKategorieCloud, "Orte und Gebiete, die für die Cloud-Synchronisation markiert sind", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Beobachter, die für die Cloud-Synchronisation markiert sind
                ID = NZ(_App.NetObjects.Access.DCount(_App.Database.OLEDBConnection, "*", "tblBeobachter", "Flag_Service IN (1, -1)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), 0)
                i = .Items.Add("Beobachter, die für Cloud-Synchronisation markiert sind", Format(ID, "##,##0"), False, cKategorieCloud, "Beobachter, die für die Cloud-Synchronisation markiert sind", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Angemeldeter Benutzer
                Value = _App.User.UserName
                i = .Items.Add("Angemeldeter Benutzer", Value, False, cKategorieUser, "Angemeldeter Benutzer", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Benutzergruppe
                Value = _App.User.UserGroupName
                i = .Items.Add("Benutzergruppe", Value, False, cKategorieUser, "Benutzergruppe", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Berechtigung für ArcReader-Kartenanzeige
                If _App.UserRights.AllowPMF = True Then
                    Value = "Ja"
                Else
                    Value = "Nein"
                End If
                i = .Items.Add("Berechtigung für ArcReader-Kartenanzeige", Value, False, cKategorieUser, "Berechtigung für ArcReader-Kartenanzeige", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Berechtigung für MagicMaps-Kartenanzeige
                If _App.UserRights.AllowMagicMaps = True Then
                    Value = "Ja"
                Else
                    Value = "Nein"
                End If
                i = .Items.Add("Berechtigung für MagicMaps-Kartenanzeige", Value, False, cKategorieUser, "Berechtigung für MagicMaps-Kartenanzeige", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Berechtigung für Änderungsschutz
                If _App.UserRights.AllowLockItems = True Then
                    Value = "Ja"
                Else
                    Value = "Nein"
                End If
                i = .Items.Add("Berechtigung für Änderungsschutz", Value, False, cKategorieUser, "Berechtigung für Änderungsschutz", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Berechtigung für GIS-Tabelle (Schreiben systemeinheitlicher Geo-Features)
                If _App.UserRights.AllowWriteGISTable = True Then
                    Value = "Ja"
                Else
                    Value = "Nein"
                End If
                i = .Items.Add("Berechtigung für GIS-Tabelle (Schreiben systemeinheitlicher Geo-Features)", Value, False, cKategorieUser, "Berechtigung für GIS-Tabelle (Schreiben systemeinheitlicher Geo-Features)", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Berechtigung für FFH-Monitoring Orte
                If _App.UserRights.AllowEditFFHOrte = True Then
                    Value = "Ja"
                Else
                    Value = "Nein"
                End If
                i = .Items.Add("Berechtigung für FFH-Monitoring Orte", Value, False, cKategorieUser, "Berechtigung für FFH-Monitoring Orte", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()

                ' Berechtigung für BatBase (Fledermausmarkierungzentrale)
                If _App.UserRights.AllowEditBatBaseOrte = True Then
                    Value = "Ja"
                Else
                    Value = "Nein"
                End If
                i = .Items.Add("Berechtigung für BatBase (Fledermausmarkierungzentrale)", Value, False, cKategorieUser, "Berechtigung für BatBase (Fledermausmarkierungzentrale)", True)
                .Items(i).DefaultValue = .Items(i).Value
                .Refresh()
                Windows.Forms.Application.DoEvents()
            End With

            ' Trigger rows are appended after all other rows. The result of GetTrigger is ignored,
            ' so FillGrid returns True even when reading the triggers fails.
            GetTrigger()

            Return True

        Catch ex As Exception
            ' Clearing the grid drops the rows added before the error, and the refresh then shows
            ' the grid empty.
            AKPropertyGrid.Items.Clear()
            AKPropertyGrid.Refresh()
            MessageBox.Show(ex.Message, "Datenbankinformationen", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Finally
            ' Runs on success, on failure and after the early return, so the wait cursor never
            ' stays after FillGrid ends.
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default
            Windows.Forms.Application.DoEvents()
        End Try
    End Function

    ''' <summary>
    ''' Adds one row per trigger, showing "enabled" or "disabled", for SQL Server and Oracle. Any
    ''' other DBMS adds nothing. Any exception returns False without a message, and the trigger rows
    ''' added before it stay in the grid.
    ''' </summary>
    Private Function GetTrigger() As Boolean
        Dim i As Integer = 0
        Dim DS As DataSet

        Dim sSQL As String = ""
        Dim TriggerName As String = ""
        Dim TriggerDisabled As Boolean = False

        Dim TableName As String = ""
        Dim Status As String = ""

        Try
            Select Case _App.Database.DBMS
                Case eDBMS.DBMS_MSSQL
                    ' The inner join keeps only triggers whose parent_id matches an entry in
                    ' sys.objects, which ties each trigger to its table name. Database-level
                    ' triggers have no such parent and do not appear.
                    sSQL = "SELECT sys.triggers.name AS TriggerName, sys.triggers.is_disabled, sys.objects.name AS TableName FROM sys.triggers INNER JOIN sys.objects ON sys.triggers.parent_id = sys.objects.object_id"
                    DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    If Not DS Is Nothing Then
                        If DS.Tables(0).Rows.Count > 0 Then
                            For Each dr As DataRow In DS.Tables(0).Rows
                                TriggerName = dr("TriggerName")
                                TableName = dr("TableName")
                                ' A null is_disabled becomes 1, so that trigger is shown as
                                ' "disabled".
                                TriggerDisabled = NZ(dr("is_disabled"), 1)
                                Status = IIf(TriggerDisabled = False, "enabled", "disabled")
                                ' Each label takes the form "name (table) ", for example
                                ' "trgInsert (tblDaten) ", with a trailing space. The table name
                                ' keeps labels apart when two tables carry triggers with the same
                                ' name.
                                TriggerName = TriggerName & " (" & TableName & ") "
                                i = AKPropertyGrid.Items.Add(TriggerName, Status, False, cKategorieTrigger, "Datenbanktrigger", True)
                                AKPropertyGrid.Items(i).DefaultValue = AKPropertyGrid.Items(i).Value
                                AKPropertyGrid.Refresh()
                                Windows.Forms.Application.DoEvents()
                            Next
                        End If
                    End If
                Case eDBMS.DBMS_Oracle
                    ' USER_TRIGGERS lists only the triggers owned by the connected user.
                    sSQL = "SELECT * FROM USER_TRIGGERS"
                    DS = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, sSQL, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
                    For Each dr As DataRow In DS.Tables(0).Rows
                        TriggerName = dr("TRIGGER_NAME").ToString
                        TableName = dr("TABLE_NAME").ToString
                        Status = dr("STATUS").ToString
                        ' Only the exact text "ENABLED" shows as "enabled". Any other status,
                        ' including an empty one from a null column, shows as "disabled".
                        Status = IIf(NZ(Status, "DISABLED".ToUpper) = "ENABLED".ToUpper, "enabled", "disabled")
                        TriggerName = TriggerName & " (" & TableName & ") "
                        i = AKPropertyGrid.Items.Add(TriggerName, Status, False, cKategorieTrigger, "Datenbanktrigger", True)
                        AKPropertyGrid.Items(i).DefaultValue = AKPropertyGrid.Items(i).Value
                        AKPropertyGrid.Refresh()
                        Windows.Forms.Application.DoEvents()
                    Next
            End Select

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes the stored default back into any changed row, which undoes an edit made in the grid.
    ''' Any exception here is ignored, so a row whose descriptor is not of this custom type is left
    ''' as it is.
    ''' </summary>
    Private Sub AKPropertyGrid_PropertyValueChanged(s As Object, e As PropertyValueChangedEventArgs) Handles AKPropertyGrid.PropertyValueChanged
        Dim PropDes As NORNERIO.Standard.PropertyGridEx.CustomProperty.CustomPropertyDescriptor

        Try
            PropDes = e.ChangedItem.PropertyDescriptor
            PropDes.CustomProperty.value = PropDes.CustomProperty.defaultvalue
        Catch ex As Exception
            ' Nothing
        End Try
    End Sub

    Private Sub tmrLoadData_Tick(sender As Object, e As EventArgs) Handles tmrLoadData.Tick

        Try
            ' The timer is switched off before the fill starts, so each LoadData call leads to at
            ' most one FillGrid run. Any exception is swallowed, and the False result of FillGrid
            ' is ignored.
            tmrLoadData.Enabled = False

            FillGrid()

        Catch ex As Exception

        End Try

    End Sub

End Class
