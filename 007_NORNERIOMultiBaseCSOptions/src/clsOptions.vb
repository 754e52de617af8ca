' Holds the program's user options, which are exposed to COM. The options are loaded when an
' application object is assigned and written back on demand. Per-user flags and the icon choice
' live in the registry under the application title and the section "Settings". The federal state,
' the biotope list fields, the reference list version and the default EPSG code come from the
' connected database. LoadData reads the registry first and then the database, while Store writes
' the registry first and then, only when an OLE DB connection exists, the database.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Ressourcen16
Imports NORNERIO.Standard.Components.clsGlobalFunctions

''' <summary>
''' The attribute carries the same three strings as the constants below, in the order class,
''' interface, events.
''' </summary>
<Microsoft.VisualBasic.ComClass("66F2B008-40D2-4C10-A6FC-2B3E2CB18715", "04EE663B-30CA-400B-A8A6-7EEAB7592FF6", "B1A9A023-EF9B-44F3-835B-5578437C334C")> _
Public Class clsOptions

#Region " COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "66F2B008-40D2-4C10-A6FC-2B3E2CB18715"
    Public Const InterfaceId As String = "04EE663B-30CA-400B-A8A6-7EEAB7592FF6"
    Public Const EventsId As String = "B1A9A023-EF9B-44F3-835B-5578437C334C"
#End Region

    ''' <summary>
    ''' Loading starts at once and the result of LoadData is discarded, so a failed load goes
    ''' unnoticed and leaves the field defaults in place.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        _App = Application
        LoadData()
    End Sub

    ' ***************************************************************************************************************************
    ' Konstanten
    ' ***************************************************************************************************************************
    Private Const cSection As String = "Settings"

    ' ***************************************************************************************************************************
    ' Members
    ' ***************************************************************************************************************************
    Private _App As clsApplication

    ''' <summary>
    ''' Each assignment re-reads every option. Any in-memory change not yet passed to Store is
    ''' overwritten by the stored values. Assigning Nothing makes both reads return False and leaves
    ''' the current values untouched.
    ''' </summary>
    Public Property Application() As clsApplication
        Get
            Return _App
        End Get
        Set(ByVal Value As clsApplication)
            _App = Value
            LoadData()
        End Set
    End Property

    ''' <summary>
    ''' The field defaults matter beyond start-up: ReadFromRegistry passes each current value as the
    ''' fallback text, so a missing registry key keeps the default shown here.
    ''' </summary>
    Private _IsOpenDataBaseWithWriteProtection As Boolean = False
    Public Property IsOpenDataBaseWithWriteProtection() As Boolean
        Get
            Return _IsOpenDataBaseWithWriteProtection
        End Get
        Set(ByVal Value As Boolean)
            _IsOpenDataBaseWithWriteProtection = Value
        End Set
    End Property

    Private _IsRefreshNetworkDrives As Boolean = False

    Private _IsCheckUpdate As Boolean = True
    Public Property IsCheckUpdate() As Boolean
        Get
            Return _IsCheckUpdate
        End Get
        Set(ByVal Value As Boolean)
            _IsCheckUpdate = Value
        End Set
    End Property

    Private _IsInfoNewProgramUpdate As Boolean = True
    Public Property IsInfoNewProgramUpdate() As Boolean
        Get
            Return _IsInfoNewProgramUpdate
        End Get
        Set(ByVal Value As Boolean)
            _IsInfoNewProgramUpdate = Value
        End Set
    End Property

    Private _IsInfoNewRefListUpdate As Boolean = True
    Public Property IsInfoNewRefListUpdate() As Boolean
        Get
            Return _IsInfoNewRefListUpdate
        End Get
        Set(ByVal Value As Boolean)
            _IsInfoNewRefListUpdate = Value
        End Set
    End Property

    Private _IsInfoBackupDataBase As Boolean = True
    Public Property IsInfoBackupDataBase() As Boolean
        Get
            Return _IsInfoBackupDataBase
        End Get
        Set(ByVal Value As Boolean)
            _IsInfoBackupDataBase = Value
        End Set
    End Property

    Private _IsInfoMissingDate As Boolean = False
    Public Property IsInfoMissingDate() As Boolean
        Get
            Return _IsInfoMissingDate
        End Get
        Set(ByVal Value As Boolean)
            _IsInfoMissingDate = Value
        End Set
    End Property

    Private _IsMemo255 As Boolean = True
    Public Property IsMemo255() As Boolean
        Get
            Return _IsMemo255
        End Get
        Set(ByVal Value As Boolean)
            _IsMemo255 = Value
        End Set
    End Property

    Private _IsReportErrors As Boolean = True
    Public Property IsReportErrors() As Boolean
        Get
            Return _IsReportErrors
        End Get
        Set(ByVal Value As Boolean)
            _IsReportErrors = Value
        End Set
    End Property

    Private _IsDesktopGisLoadLastProject As Boolean = False
    Public Property IsDesktopGisLoadLastProject() As Boolean
        Get
            Return _IsDesktopGisLoadLastProject
        End Get
        Set(ByVal Value As Boolean)
            _IsDesktopGisLoadLastProject = Value
        End Set
    End Property

    Private _Bundesland As Enums.eBundeslaender = Enums.eBundeslaender.Deutschland
    Public Property Bundesland() As Enums.eBundeslaender
        Get
            Return _Bundesland
        End Get
        Set(ByVal Value As Enums.eBundeslaender)
            _Bundesland = Value
        End Set
    End Property

    ''' <summary>
    ''' The default 4 maps to Pflanzen in FundpunktIconEnum.
    ''' </summary>
    Private _FundpunktIcon As Integer = 4
    Public Property FundpunktIcon() As Integer
        Get
            ' Codes 2 and 6 are reported as 1 and 7 while the field keeps the raw code. Example: a
            ' registry value of 6 is read back as 7, and Store then writes 7, so the raw 6 is
            ' replaced on the next save.
            If _FundpunktIcon = 2 Then Return 1
            If _FundpunktIcon = 6 Then Return 7
            Return _FundpunktIcon
        End Get
        Set(ByVal Value As Integer)
            _FundpunktIcon = Value
        End Set
    End Property

    Public ReadOnly Property FundpunktIconEnum() As eMultiBaseCSIcons
        Get
            ' This reads the raw field, not the FundpunktIcon getter. It maps 2 and 6 to the same
            ' icons as 1 and 7, so both views agree. Any unlisted code, such as 9 or 0, falls back
            ' to Pflanzen, the same icon as the default 4.
            Select Case _FundpunktIcon
                Case 1
                    Return eMultiBaseCSIcons.Fundpunkt
                Case 2
                    Return eMultiBaseCSIcons.Fundpunkt 'Aus Lizenzgründen ausgetauscht 
                Case 3
                    Return eMultiBaseCSIcons.Beiwerk
                Case 4
                    Return eMultiBaseCSIcons.Pflanzen
                Case 5
                    Return eMultiBaseCSIcons.Beprobung
                Case 6
                    Return eMultiBaseCSIcons.Biotoptyp
                Case 7
                    Return eMultiBaseCSIcons.Biotoptyp
                Case 8
                    Return eMultiBaseCSIcons.Biotopbestand
                Case 17
                    Return eMultiBaseCSIcons.Objektset
                Case 18
                    Return eMultiBaseCSIcons.FreieFlaeche
                Case Else
                    Return eMultiBaseCSIcons.Pflanzen
            End Select
        End Get
    End Property

    Private _Biotopliste_Name As String = ""
    Public Property Biotopliste_Name() As String
        Get
            Return _Biotopliste_Name
        End Get
        Set(ByVal Value As String)
            _Biotopliste_Name = Value
        End Set
    End Property

    Private _Biotopliste_Version As String = ""
    Public Property Biotopliste_Version() As String
        Get
            Return _Biotopliste_Version
        End Get
        Set(ByVal Value As String)
            _Biotopliste_Version = Value
        End Set
    End Property

    ''' <summary>
    ''' This value is kept as an ordinary parameter, unlike the name and version, which are system
    ''' parameters (see ReadFromDataBase and Store).
    ''' </summary>
    Private _Biotopliste_Type As Integer = 0
    Public Property Biotopliste_Type() As Integer
        Get
            Return _Biotopliste_Type
        End Get
        Set(ByVal Value As Integer)
            _Biotopliste_Type = Value
        End Set
    End Property

    ''' <summary>
    ''' Mirrors column RefVersion of the tblVersion row with ID 1.
    ''' </summary>
    Private _RefListVersion As Integer = 0
    Public Property RefListVersion() As Integer
        Get
            Return _RefListVersion
        End Get
        Set(ByVal Value As Integer)
            _RefListVersion = Value
        End Set
    End Property

    Private _StdEPSG As String = ""
    Public Property StdEPSG() As String
        Get
            Return _StdEPSG
        End Get
        Set(ByVal Value As String)
            _StdEPSG = Value
        End Set
    End Property

    Private _IsUseSQLServer As Boolean = True
    ''' <summary>
    ''' Reports True in every case. Store writes this value to the registry under the key
    ''' IsUseSQLServer.
    ''' </summary>
    Public ReadOnly Property IsUseSQLServer() As Boolean
        Get
            Return True
        End Get
    End Property

    ' **********************************************************************************************
    ' Laden der Daten
    ' **********************************************************************************************
    Private Function LoadData() As Boolean
        ' The flag starts as True so that each read can only clear it through And.
        Dim bReturn As Boolean = True

        Try
            ' VB's And does not short-circuit, so the database read still runs when the registry
            ' read returns False.
            bReturn = bReturn And ReadFromRegistry()
            bReturn = bReturn And ReadFromDataBase()

            Return bReturn

        Catch ex As Exception
            ' Any exception yields False. Values read before the failure stay assigned.
            Return False
        End Try

    End Function

    Private Function ReadFromDataBase() As Boolean
        Dim sText As String

        Try
            ' Without an application or an open OLE DB connection, nothing is read and every
            ' database-backed option keeps its previous value.
            If Application Is Nothing Then Return False
            If Application.Database.OLEDBConnection Is Nothing Then Return False
            sText = Application.Database.Parameter.GetSysParameter(clsEnums.eSysParameter.BundeslandCode)
            ' A numeric code is cast straight to the enum. A cast to an enum does not check
            ' membership, so a number with no named member is kept as it is. Empty or non-numeric
            ' text selects Deutschland.
            If IsNumeric(sText) Then
                Bundesland = CType(CInt(sText), Enums.eBundeslaender)
            Else
                Bundesland = Enums.eBundeslaender.Deutschland
            End If
            Biotopliste_Name = Application.Database.Parameter.GetSysParameter(clsEnums.eSysParameter.Biotopliste_Name)
            Biotopliste_Version = Application.Database.Parameter.GetSysParameter(clsEnums.eSysParameter.Biotopliste_Version)
            ' Val parses only the leading numeric part. An empty parameter gives 0 and "3x" gives
            ' 3, so this line does not throw on text.
            Biotopliste_Type = CInt(Val(Application.Database.Parameter.GetParameter(clsEnums.eParameter.Biotopliste_Type)))
            ' Both lookups target tblVersion row ID 1 and pass the connection's command timeout
            ' and current transaction, so they run inside any transaction already open on that
            ' connection.
            RefListVersion = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "RefVersion", "tblVersion", "ID = 1", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), 0)
            StdEPSG = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "StdEPSG", "tblVersion", "ID = 1", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "")
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads each flag with its current value as the default text. If any conversion or call
    ''' throws, the remaining settings are skipped and keep their prior values, and the function
    ''' returns False.
    ''' </summary>
    Private Function ReadFromRegistry() As Boolean
        Dim sText As String = ""
        Dim bTemp As Boolean

        Try
            If Application Is Nothing Then Return False
            IsOpenDataBaseWithWriteProtection = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "OpenDataBaseWithWriteProtection", CStr(IsOpenDataBaseWithWriteProtection))
            IsCheckUpdate = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "CheckUpdate", CStr(IsCheckUpdate))
            IsInfoNewProgramUpdate = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "InfoNewProgramUpdate", CStr(IsInfoNewProgramUpdate))
            IsInfoNewRefListUpdate = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "InfoNewRefListUpdate", CStr(IsInfoNewRefListUpdate))
            IsInfoBackupDataBase = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "InfoBackupDataBase", CStr(IsInfoBackupDataBase))
            IsInfoMissingDate = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "InfoMissingDate", CStr(IsInfoMissingDate))
            IsMemo255 = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "Memo255", CStr(IsMemo255))
            IsReportErrors = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "ReportErrors", CStr(IsReportErrors))
            IsDesktopGisLoadLastProject = Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "DesktopGisLoadLastProject", CStr(IsDesktopGisLoadLastProject))
            ' The fallback here is the FundpunktIcon getter value, so a default of 2 would be
            ' looked up as "1".
            FundpunktIcon = CInt(Application.NetObjects.Registry.Get34uAppSetting(Application.Version.AppTitle, cSection, "FundpunktIcon", CStr(FundpunktIcon)))
            bTemp = GetSetting(Application.Version.AppTitle, "Developer", "UseSQLServer", CStr(1))
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ' **********************************************************************************************
    ' Speichern der Daten
    ' **********************************************************************************************
    Public Function Store() As Boolean
        Dim iResult As Integer
        ' Writing goes through a fresh clsRegistry instance, while reading goes through
        ' Application.NetObjects.Registry. Both use the same application title and section.
        Dim oRegistry As New clsRegistry
        Dim sText As String
        Dim sSQL As String = ""

        iResult = 0
        sText = ""

        Try
            If Application Is Nothing Then Return False

            ' Registry settings are written before the connection check. With no connection they
            ' are still saved, and the function then returns False.
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "OpenDataBaseWithWriteProtection", IsOpenDataBaseWithWriteProtection)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "CheckUpdate", IsCheckUpdate)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "InfoNewProgramUpdate", IsInfoNewProgramUpdate)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "InfoNewRefListUpdate", IsInfoNewRefListUpdate)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "InfoBackupDataBase", IsInfoBackupDataBase)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "InfoMissingDate", IsInfoMissingDate)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "Memo255", IsMemo255)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "ReportErrors", IsReportErrors)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "DesktopGisLoadLastProject", IsDesktopGisLoadLastProject)
            ' Saves the getter value, so a raw 2 or 6 is written as 1 or 7.
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "FundpunktIcon", FundpunktIcon)
            oRegistry.Save34uAppSetting(Application.Version.AppTitle, cSection, "IsUseSQLServer", IsUseSQLServer)

            If Application.Database.OLEDBConnection Is Nothing Then Return False

            ' CStr on an enum yields its numeric value, which matches the IsNumeric parse in
            ' ReadFromDataBase on the next load.
            Application.Database.Parameter.SetSysParameter(clsEnums.eSysParameter.BundeslandCode, CStr(Bundesland))
            Application.Database.Parameter.SetSysParameter(clsEnums.eSysParameter.Biotopliste_Name, Biotopliste_Name)
            Application.Database.Parameter.SetSysParameter(clsEnums.eSysParameter.Biotopliste_Version, Biotopliste_Version)
            Application.Database.Parameter.SetParameter(clsEnums.eParameter.Biotopliste_Type, CStr(Biotopliste_Type))

            ' Update-then-insert: when the UPDATE reports 0 rows, row ID 1 is created with this
            ' version. RefListVersion is an Integer, so the concatenation gives plain digits.
            sSQL = "UPDATE tblVersion SET RefVersion = " & RefListVersion & " WHERE ID = 1"
            iResult = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            If iResult = 0 Then
                sSQL = "INSERT INTO tblVersion (ID, RefVersion) VALUES " & " (1, " & RefListVersion & ")"
                iResult = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
            End If

            ' Reads the stored EPSG code first so that the row is written only when the value
            ' differs. Example: stored "" and StdEPSG "4326" leads to the UPDATE, while equal text
            ' skips both statements.
            sText = NZ(Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "StdEPSG", "tblVersion", "ID=1", Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction), "")

            If sText <> StdEPSG Then
                ' Single quotes are doubled for the SQL string literal, so O'x becomes 'O''x'.
                sSQL = "UPDATE tblVersion SET StdEPSG = '" & Replace(StdEPSG, "'", "''") & "' WHERE ID = 1"
                iResult = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                If iResult = 0 Then
                    ' This INSERT sets only ID and StdEPSG. Because the RefVersion step above
                    ' creates row ID 1 when it is missing, this branch runs only when the UPDATE
                    ' still reports 0 rows.
                    sSQL = "INSERT INTO tblVersion (ID, StdEPSG) VALUES " & " (1, '" & Replace(StdEPSG, "'", "''") & "')"
                    iResult = Application.NetObjects.Access.Execute(Application.Database.OLEDBConnection, sSQL, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction)
                End If
            End If

            Return True

        Catch ex As Exception
            ' Any exception returns False. Registry and database writes made before the failure
            ' are not undone here.
            Return False

        End Try

    End Function

End Class
