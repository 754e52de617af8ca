''' <summary>
''' Die Klasse nimmt Enums auf, welche IMMER nur als globale Enums in Komponenten verwendet werden können.
''' </summary>
Partial Public Class Enums

    ''' <summary>
    ''' Gibt an, welches Land musterweise implementiert wurden.
    ''' </summary>
    Public Enum eLaender
        ''' <summary>
        ''' Standardmuster für die Bundesrepublik Deutschland.
        ''' </summary>
        Deutschland = 1
    End Enum

    ''' <summary>
    ''' Gibt an, um welches Bundesland es sich handelt.
    ''' </summary>
    Public Enum eBundeslaender
        ''' <summary>
        ''' Andere Region.
        ''' </summary>
        Other_Region = 20000
        ''' <summary>
        ''' Baden-Württemberg.
        ''' </summary>
        Baden_Wuerttemberg = 20001
        ''' <summary>
        ''' Bayern.
        ''' </summary>
        Bayern
        ''' <summary>
        ''' Brandenburg.
        ''' </summary>
        Brandenburg
        ''' <summary>
        ''' Bremen.
        ''' </summary>
        Bremen
        ''' <summary>
        ''' Hamburg.
        ''' </summary>
        Hamburg
        ''' <summary>
        ''' Hessen.
        ''' </summary>
        Hessen
        ''' <summary>
        ''' Mecklenburg-Vorpommern.
        ''' </summary>
        Mecklenburg_Vorpommern
        ''' <summary>
        ''' Niedersachsen.
        ''' </summary>
        Niedersachsen
        ''' <summary>
        ''' Nordrhein-Westfalen.
        ''' </summary>
        Nordrhein_Westfalen
        ''' <summary>
        ''' Rheinland-Pfalz.
        ''' </summary>
        Rheinland_Pfalz
        ''' <summary>
        ''' Saarland.
        ''' </summary>
        Saarland
        ''' <summary>
        ''' Sachsen.
        ''' </summary>
        Sachsen
        ''' <summary>
        ''' Sachsen-Anhalt.
        ''' </summary>
        Sachsen_Anhalt
        ''' <summary>
        ''' Schleswig-Holstein.
        ''' </summary>
        Schleswig_Holstein
        ''' <summary>
        ''' Thüringen.
        ''' </summary>
        Thüringen
        ''' <summary>
        ''' Deutschland.
        ''' </summary>
        Deutschland
        ''' <summary>
        ''' Berlin.
        ''' </summary>
        Berlin
        ''' <summary>
        ''' AW-Zone.
        ''' </summary>
        AWZone
        None = 20019
        BLI_Nordseewasser = 20020
        Uninitialized = 0
    End Enum

    ''' <summary>
    ''' Gibt die verschiedenen Landkarten wieder, die vorrätig sind.
    ''' </summary>
    Public Enum eBundeslandMaps
        ''' <summary>
        ''' Keine Bundeslandkarte als Hintergrund.
        ''' </summary>
        OhneBezug = 0
        ''' <summary>
        ''' Bundeslandkarte mit hellem Hintergrund und Städtenamen.
        ''' </summary>
        Bundeslandkarte_Hell_Staedtenamen = 1
        ''' <summary>
        ''' Bundeslandkarte mit hellem Hintergrund und ohne Städtenamen.
        ''' </summary>
        Bundeslandkarte_Hell_Ohne_Staedtenamen = 2
        ''' <summary>
        ''' Bundeslandkarte mit dunklem Hintergrund und Städtenamen.
        ''' </summary>
        Bundeslandkarte_Dunkel_Staedtenamen = 3
        ''' <summary>
        ''' Bundeslandkarte mit dunklem Hintergrund und ohne Städtenamen.
        ''' </summary>
        Bundeslandkarte_Dunkel_Ohne_Staedtenamen = 4
        ''' <summary>
        ''' Bundeslandkarte mit Höhenstufen in Farbe.
        ''' </summary>
        Bundeslandkarte_Hoehenstufen_Farbe = 5
        ''' <summary>
        ''' Bundeslandkarte mit Höhenstufen in Grautönen.
        ''' </summary>
        Bundeslandkarte_Hoehenstufen_Grau = 6
        ''' <summary>
        ''' Bundeslandkarte als Rasterkarte.
        ''' </summary>
        Bundeslandkarte_Rasterkarte = 7

        ''' <summary>
        ''' Deutschlandkarte hell mit Straßen
        ''' </summary>
        Deutschlandkarte_Hell_Straßen = 10
        ''' <summary>
        ''' Deutschlandkarte hell mit administrativen Grenzsymbolik 
        ''' </summary>
        Deutschlandkarte_Hell_Administrativ = 11
        ''' <summary>
        ''' Deutschlandkarte dunkel mit Straßen
        ''' </summary>
        Deutschlandkarte_Dunkel_Straßen = 12
        ''' <summary>
        ''' Deutschlandkarte dunkel mit administrativen Grenzsymbolik
        ''' </summary>
        Deutschlandkarte_Dunkel_Administrativ = 13
        ''' <summary>
        ''' Deutschlandkarte mit Farbsymbolik der Höhenstufen
        ''' </summary>
        Deutschlandkarte_Hoehenstufen_Farbe = 14
        ''' <summary>
        ''' Deutschlandkarte mit Grausymbolik der Höhenstufen
        ''' </summary>
        Deutschlandkarte_Hoehenstufen_Grau = 15
        ''' <summary>
        ''' Deutschlandkarte als Rasterkarte
        ''' </summary>
        Deutschlandkarte_Rasterkarte = 16

        ''' <summary>
        ''' Deutschlandkarte stilisiert
        ''' </summary>
        Deutschlandkarte_Stilisiert = 17

        ''' <summary>
        ''' Bundeslandkarten-Rasterkarte derzeitig nur in der Darstellung von Deutschland.
        ''' Wenn das Land ermittelt wurde, muss noch der Ausschnitt entsprechend gewählt werden.
        ''' </summary>
        Bundeslandkarte_Rasterkarte_LAEA = 18
        ''' <summary>
        ''' Deutschlandkarte-Rasterkarte derzeitig nur in der Darstellung von Deutschland.
        ''' Wenn das Land ermittelt wurde, muss noch der Ausschnitt entsprechend gewählt werden.
        ''' </summary>
        Deutschlandkarte_Rasterkarte_LAEA = 19

    End Enum

    ''' <summary>
    ''' Gibt den Typ eines globalen Redirects an in der Provider-Struktur.
    ''' </summary>
    Public Enum eProxyType
        ''' <summary>
        ''' Gibt an, dass eine Umleitung nicht unterstützt wird.
        ''' </summary>
        eNoProxy = 1
        ''' <summary>
        ''' Gibt an, dass die AD-Proxy-Informationen verwendet werden müssen.
        ''' </summary>
        eSystemProxy
        ''' <summary>
        ''' Gibt an, dass die AD-Proxy-Informationen verwendet werden müssen. Zusätzlich wird angenommen, dass der Systemproxy mit Credentials genutzt werden muss.
        ''' </summary>
        eSystemProxyWithUserName
        ''' <summary>
        ''' Gibt an, dass der Systemproxy anonym genutzt werden soll.
        ''' </summary>
        eSystemProxyAnonym = 5
        ''' <summary>
        ''' Gibt an, dass ein User-Proxy-Informationen verwendet werden müssen.
        ''' </summary>
        eUserProxy = 4
        ''' <summary>
        ''' Gibt an, dass der Benutzerproxy anonym genutzt werden soll.
        ''' </summary>
        eUserProxyAnonym = 6
    End Enum

    ''' <summary>
    ''' Gibt an, welche Verbindungszeichenkette aus datenquellenspezifischen Informationen über die Schnittstelle an das OLE DB-Provider übergeben werden soll.
    ''' </summary>
    Public Enum eUDLType
        ''' <summary>
        ''' Gibt an, dass es sich um eine Access-Datenbank handelt.
        ''' </summary>
        eAccess = 1
        ''' <summary>
        ''' Gibt an, dass es sich um ein ODBC-System handelt.
        ''' </summary>
        eODBC
        ''' <summary>
        ''' Gibt an, dass es sich um eine SQL-Server-Datenbank handelt.
        ''' </summary>
        eSQLServer

    End Enum

    ''' <summary>
    ''' Gibt die Verbindungen wieder, die derzeitig von den Klassen genutzt werden.
    ''' </summary>
    Public Enum eDBMS
        ''' <summary>
        ''' Zero is the default of an unassigned eDBMS variable, so an uninitialised value reads as
        ''' unknown.
        ''' </summary>
        eUnbekannt = 0
        ''' <summary>
        ''' All values are explicit, so reordering members does not change them. The numbers do not
        ''' line up with eUDLType or eProviderType: eSQLServer is 2 here but 3 in eUDLType, and
        ''' SQLite is 8 here but 4 in eProviderType. Convert between these enums by member, not by
        ''' casting the number.
        ''' </summary>
        eAccess = 1
        eSQLServer = 2
        ''' <summary>
        ''' eOracle is 3 here, while OracleClient is 6 in eProviderType.
        ''' </summary>
        eOracle = 3
        ''' <summary>
        ''' ePostGreSQL is 4 here, while NPGSQL is 7 in eProviderType.
        ''' </summary>
        ePostGreSQL = 4
        eMySQL = 5
        eDBase = 6
        eSQLServerCompact = 7
        eSQLite = 8
        ''' <summary>
        ''' eDBF (9) is a separate value from eDBase (6), so a Select Case on eDBMS sees them as
        ''' distinct cases.
        ''' </summary>
        eDBF = 9
        SQLAnywhere = 10 : MSDataService = 11 : Firebird2_1_ODBC = 12 : ADO_Netz = 13 : CompactMDB = 14 : OleDB = 15 : ODBC = 16
        dbmsCalamares = 17
    End Enum

    ''' <summary>
    ''' Gibt die Typen eines Providers wieder.
    ''' </summary>
    Public Enum eProviderType
        ''' <summary>
        ''' Microsoft OLEDB Provider
        ''' </summary>
        OleDb = 1
        ''' <summary>
        ''' Microsoft SQL-Server Provider
        ''' </summary>
        SQLClient = 2
        ''' <summary>
        ''' Microsoft SQL-Server Compact Data Provider
        ''' </summary>
        SQLServerCE = 3
        ''' <summary>
        ''' System.Data.SQLite Provider
        ''' </summary>
        SQLite = 4
        ''' <summary>
        ''' System.Data.MySQL Provider
        ''' </summary>
        MySQL = 5
        ''' <summary>
        ''' System.Data.Oracle Provider
        ''' </summary>
        OracleClient = 6
        ''' <summary>
        ''' System.Data.PostGreSQL Provider.
        ''' </summary>
        NPGSQL = 7
    End Enum

    ''' <summary>
    ''' Gibt die Typen eines Windows-Users systembedingt wieder.
    ''' </summary>
    Public Enum eWindowsUserType
        ''' <summary>
        ''' Gibt an, dass es sich um einen Benutzer aus der Kennwortliste handelt.
        ''' </summary>
        Users = 1
        ''' <summary>
        ''' Gibt an, dass es sich um eine Gruppe handelt.
        ''' </summary>
        Groups = 2
        ''' <summary>
        ''' Gibt an, dass es sich um einen Benutzer oder eine Gruppe handelt.
        ''' </summary>
        UsersAndGroups = 3
    End Enum

    ''' <summary>
    ''' Gibt an, um welchen Typ von Basisdatentyp es sich handelt.
    ''' </summary>
    Public Enum eBasisDataTypes
        ''' <summary>Kein bestimmter Typ.</summary>
        Unknown = 0
        ''' <summary>
        ''' Gibt an, dass es sich um einen Text handelt.
        ''' </summary>
        System_String = 1
        ''' <summary>
        ''' Gibt an, dass es sich um eine Ganzzahl handel.
        ''' </summary>
        System_Integer = 2
        ''' <summary>
        ''' Gibt an, dass es sich um eine GUID handel.
        ''' </summary>
        System_GUID = 3
        ''' <summary>
        ''' Gibt an, dass es sich um ein Datum handel.
        ''' </summary>
        System_Date = 4
        ''' <summary>
        ''' Gibt an, dass es sich um ein Datum mit Uhrzeit handelt.
        ''' </summary>
        System_Datatime = 5
        ''' <summary>
        ''' Gibt an, dass es sich um einen Boolean-Wert handelt.
        ''' </summary>
        System_Boolean = 6
        ''' <summary>
        ''' Gibt an, dass es sich um ein Byte handelt.
        ''' </summary>
        System_Byte = 7
        ''' <summary>
        ''' Gibt an, dass es sich um eine Gleitnummer handeln kann.
        ''' </summary>
        System_Double = 8
        ''' <summary>
        ''' Gibt an, dass es sich um ein generisches Objekt handelt.
        ''' </summary>
        System_Object = 9
    End Enum

    ''' <summary>
    ''' Gibt an, welche Lgging-Typen implementiert sind.
    ''' </summary>
    Public Enum eLogType
        ''' <summary>
        ''' Gibt an, dass es sich um eine normale Logeinträgung handelt.
        ''' </summary>
        Information = 0
        ''' <summary>
        ''' Gibt an, dass es sich um eine Logeinträgung handelt, die mittels Modal-Dialog angezeigt wird.
        ''' </summary>
        Alert = 1
        ''' <summary>
        ''' Gibt an, dass es sich um eine Logeinträgung handelt, die mittels "Beep" angezeigt wird und eine Error-Ausgabe in das Debug-Log vornimmt.
        ''' </summary>
        ErrorMsg = 2
        ''' <summary>
        ''' Gibt an, dass es sich um eine Logeinträgung handelt, die den Benutzer über Updates informiert.
        ''' </summary>
        UpdateInfo = 3
        ''' <summary>
        ''' Gibt an, dass es sich um eine Logeinträgung handelt, die explizit einen Login darstellt.
        ''' </summary>
        LoginUser = 4
        ''' <summary>
        ''' Gibt an, das es sich um eine Logeinträgung handel, die explizit einen fehlerhaftne Login darstellt.
        ''' </summary>
        LoginError = 5
    End Enum

End Class
