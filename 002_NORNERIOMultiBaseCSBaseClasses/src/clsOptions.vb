' Holds the program's option values, loading them when an application object is attached and
' writing them back on Store. Loading reads per-user settings from the registry first and then
' database parameters; the database part runs only while a database connection object exists.
' Store writes to the same two places in the same order. Several getters reshape the stored value
' by application edition, so what is read back can differ from what was set. Two read-only
' properties turn the species-type range and the taxa-status switches into SQL filter fragments.
Imports NORNERIO.Standard.Components

Public Class clsOptions

#Region "Private Member"
 Private Const cAppTitle As String = "MultiBaseCS"
 Private Const cSection As String = "Settings"
 Private _App As clsApplication
 Private _IsLogForDaten As Boolean = False
 Private _FundpunktIcon As NORNERIO.Standard.RessourcenFiles.eIcons16 = NORNERIO.Standard.RessourcenFiles.eIcons16.Punkte_Spot
 Private _ArtDisplayModus As clsEnums.eArtDisplayModus = clsEnums.eArtDisplayModus.Art_Wissenschaftlich
#End Region

#Region "Properties"
 ''' <summary>
 ''' Set keeps the raw value, and Get maps it to the modes used by the current edition. For
 ''' BirdBase, Art_Deutsch or Art_German read as Art_German and anything else reads as Art_BirdBase.
 ''' For other editions, both German modes read as Art_Deutsch, Art_BirdBase reads as
 ''' Art_Wissenschaftlich, and other values pass through unchanged. Get needs _App to be set, since
 ''' it reads the edition without a null check.
 ''' </summary>
 Public Property ArtDisplayModus() As clsEnums.eArtDisplayModus
   Get
     If _App.Version.AppEdition = clsEnums.eAppEdition.BirdBase Then
       Select Case _ArtDisplayModus
         Case clsEnums.eArtDisplayModus.Art_Deutsch, clsEnums.eArtDisplayModus.Art_German
           ArtDisplayModus = clsEnums.eArtDisplayModus.Art_German
         Case Else
           ArtDisplayModus = clsEnums.eArtDisplayModus.Art_BirdBase
       End Select
     Else
       Select Case _ArtDisplayModus
         Case clsEnums.eArtDisplayModus.Art_Deutsch, clsEnums.eArtDisplayModus.Art_German
           ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Deutsch
         Case clsEnums.eArtDisplayModus.Art_BirdBase
           ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Wissenschaftlich
         Case Else
           ArtDisplayModus = _ArtDisplayModus
       End Select
     End If
   End Get
   Set(ByVal value As clsEnums.eArtDisplayModus)
     _ArtDisplayModus = value
   End Set
 End Property

 ' das SQL für ID_Artentyp 
 Public ReadOnly Property ID_Artentyp_Where_Clause As String
   Get
     ' Builds a filter on species type and taxa status. With the defaults (range 120 to 140,
     ' synonyms on, invalid off) it yields ((ID_Artentyp >= 120 AND ID_Artentyp <= 140) OR ID_Art
     ' > 9999990) AND (ID_TaxaStatus = valid OR ID_TaxaStatus = synonym). Rows with ID_Art above
     ' 9999990 pass whatever their type, and the valid status is always accepted.
     Dim sql As New System.Text.StringBuilder
     sql.Append("((ID_Artentyp >= " & Min_ID_Artentyp & " AND ID_Artentyp <= " & Max_ID_Artentyp & ") OR ID_Art > 9999990) ")
     sql.Append("AND (ID_TaxaStatus = " & clsEnums.eTaxaStatus.TaxaGueltig)
     If IsShowTaxaSynonyme = True Then
       sql.Append(" OR ID_TaxaStatus = " & clsEnums.eTaxaStatus.TaxaSynonym)
     End If
     If IsShowTaxaUngueltig = True Then
       sql.Append(" OR ID_TaxaStatus = " & clsEnums.eTaxaStatus.TaxaUngueltig)
     End If
     sql.Append(")")
     Return sql.ToString
   End Get
 End Property

 ''' <summary>
 ''' Applies the same filter, but every column is qualified with tblArten and the accepted statuses
 ''' form one IN list. The closing "))" ends both the IN list and the status group.
 ''' </summary>
 Public ReadOnly Property ID_Artentyp_Where_Clause_DataBase As String
   Get
     Dim sql As New System.Text.StringBuilder
     sql.Append("((tblArten.ID_Artentyp >= " & Min_ID_Artentyp & " AND tblArten.ID_Artentyp <= " & Max_ID_Artentyp & ") OR tblArten.ID_Art > 9999990) ")
     sql.Append("AND (tblArten.ID_TaxaStatus IN (" & clsEnums.eTaxaStatus.TaxaGueltig)
     If IsShowTaxaSynonyme = True Then
       sql.Append(", " & clsEnums.eTaxaStatus.TaxaSynonym)
     End If
     If IsShowTaxaUngueltig = True Then
       sql.Append(", " & clsEnums.eTaxaStatus.TaxaUngueltig)
     End If
     sql.Append("))")
     Return sql.ToString
   End Get
 End Property

 Public Property IsUseListItemStyles As Boolean = True
 Public Property IsOnlyBundeslandArten As Boolean = False
 Public Property Delete_Rows As Integer = 500
 Public Property WorkerItem_SplitterRows As Integer = 50000
 Public Property IsShowTaxaUngueltig As Boolean = False
 Public Property IsAlertBundeslandArten As Boolean = False
 Public Property IsShowTaxaSynonyme As Boolean = True
 Public Property Min_ID_Artentyp As Integer = 120
 Public Property Max_ID_Artentyp As Integer = 140

 ''' <summary>
 ''' Assigning a new application reloads every setting from its registry and database, which
 ''' overwrites any values changed but not yet stored.
 ''' </summary>
 Public Property Application() As clsApplication
   Get
     Return _App
   End Get
   Set(ByVal value As clsApplication)
     _App = value
     LoadData()
   End Set
 End Property

 Public Property IsLogForDaten As Boolean
   Get
     ' BirdBase always reports logging as on, whatever was set; the stored value still applies to
     ' other editions.
     If Not (_App.Version.AppEdition = clsEnums.eAppEdition.BirdBase) Then
       Return _IsLogForDaten
     Else
       Return True
     End If
   End Get
   Set(ByVal value As Boolean)
     _IsLogForDaten = value
   End Set
 End Property


 Public Property IsLogExportMapping As Boolean = False
 Public Property IsOpenDataBaseWithWriteProtection As Boolean = False
 Public Property IsCheckUpdate As Boolean = True
 Public Property IsShowVersionInTitle As Boolean
 Public Property IsInfoBackupDataBase As Boolean = True
 Public Property IsReportErrors As Boolean = True
 Public Property Bundesland As Standard.BaseClasses.Enums.eBundeslaender = Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen

 Public Property FundpunktIcon As NORNERIO.Standard.RessourcenFiles.eIcons16
   Get
     ' Stored values below 7000 fall back to Punkte_Spot. For example, a registry value of 12
     ' reads back as Punkte_Spot, and Store then writes that icon in its place.
     If _FundpunktIcon < 7000 Then
       Return NORNERIO.Standard.RessourcenFiles.eIcons16.Punkte_Spot
     Else
       Return _FundpunktIcon
     End If
   End Get
   Set(ByVal value As NORNERIO.Standard.RessourcenFiles.eIcons16)
     _FundpunktIcon = value
   End Set
 End Property

 Public ReadOnly Property Biotopliste_Name() As String
   Get
     ' Looked up in tblBiotop by ID_Biotop on every read, with no caching. A missing row or a null
     ' column gives an empty string, as does having no application.
     If _App Is Nothing Then
       Return ""
     Else
       Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Biotop", "tblBiotop", "ID_Biotop=" & ID_Biotop, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
     End If
   End Get
 End Property

 Public ReadOnly Property Biotopliste_Version() As String
   Get
     If _App Is Nothing Then
       Return ""
     Else
       Return NORNERIO.Standard.Components.clsGlobalFunctions.NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Version", "tblBiotop", "ID_Biotop=" & ID_Biotop, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")
     End If
   End Get
 End Property

 ''' <summary>
 ''' Filled from the BiotopTyp database parameter through Val, so it is 0 when that parameter is
 ''' missing or not numeric.
 ''' </summary>
 Public Property ID_Biotop As Integer = 0

 Public Property StdEPSG As String = ""

#End Region

#Region "Read and Store"
 Private Sub LoadData()

   ' Registry settings load before database parameters. Each source fills its own set of
   ' properties.
   ReadFromRegistry()
   ReadFromDataBase()

 End Sub

 Private Sub ReadFromDataBase()
   Dim Res As String

   If _App Is Nothing Then Exit Sub
   ' Without a connection object, the database-backed properties keep their previous values or
   ' their declared defaults.
   If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

   'Bundesland
   Res = _App.Database.Parameter.GetParameter(clsEnums.eParameter.Bundesland)
   ' A missing or non-numeric parameter falls back to Niedersachsen.
   If Standard.BaseClasses.clsGlobalFunctions.IsNumber(Res) = True Then
     Bundesland = CInt(Res)
   Else
     Bundesland = Standard.BaseClasses.Enums.eBundeslaender.Niedersachsen
   End If

   'Biotop
   ID_Biotop = Val(_App.Database.Parameter.GetParameter(clsEnums.eParameter.BiotopTyp))

   'StdEPSG
   StdEPSG = _App.Database.Parameter.StdEPSGDatabase

   'IsLogForDaten
   Me.IsLogForDaten = CBool(Val(_App.Database.Parameter.GetParameter(clsEnums.eParameter.LogForDaten)))

 End Sub

 Private Sub ReadFromRegistry()
   Dim r As NORNERIO.Standard.BaseClasses.clsRegistry

   ' Each read passes the current property value as its default, so keys missing from the registry
   ' keep the initial values declared above.
   If _App Is Nothing Then Exit Sub
   r = _App.NetObjects.Registry

   'ArtDisplayModus
   ArtDisplayModus = CInt(r.Get34uAppSetting(cAppTitle, cSection, "ArtDisplayModus", "0"))

   ' 0 is the default when the ArtDisplayModus key is missing. In that case the mode comes from
   ' the older IsToggleArt key and the ViewSettings/IsShowAutor key instead. The check reads
   ' through the edition-mapping getter, so it compares the mapped value, not the raw registry
   ' number.
   If ArtDisplayModus = 0 Then
     ' IsToggleArt takes precedence; IsShowAutor is consulted only when IsToggleArt is off.
     If CBool(r.Get34uAppSetting(cAppTitle, cSection, "IsToggleArt", "0")) = True Then
       'Deutsch
       ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Deutsch
     Else
       If CBool(r.Get34uAppSetting(cAppTitle, "ViewSettings", "IsShowAutor", "0")) = True Then
         'Wissenschaftlich
         ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Wissenschaftlich
       Else
         'WissenschaftlichMitAutor
         ArtDisplayModus = clsEnums.eArtDisplayModus.Art_Wissenschaftlich_Autor
       End If
     End If
   End If

   'IsOpenDataBaseWithWriteProtection
   Me.IsOpenDataBaseWithWriteProtection = CBool(r.Get34uAppSetting(cAppTitle, cSection, "OpenDataBaseWithWriteProtection", CStr(IsOpenDataBaseWithWriteProtection)))

   'IsCheckUpdate
   IsCheckUpdate = CBool(r.Get34uAppSetting(cAppTitle, cSection, "CheckUpdate", CStr(IsCheckUpdate)))

   'IsInfoBackupDataBase
   Me.IsInfoBackupDataBase = CBool(r.Get34uAppSetting(cAppTitle, cSection, "InfoBackupDataBase", CStr(IsInfoBackupDataBase)))

   'IsReportErrors
   Me.IsReportErrors = CBool(r.Get34uAppSetting(cAppTitle, cSection, "ReportErrors", CStr(IsReportErrors)))

   'FundpunktIcon
   Me.FundpunktIcon = CInt(r.Get34uAppSetting(cAppTitle, cSection, "FundpunktIcon", CStr(Me.FundpunktIcon)))

   'Min_ID_Artentyp
   Min_ID_Artentyp = CInt(r.Get34uAppSetting(cAppTitle, cSection, "Min_ID_Artentyp", CStr(Min_ID_Artentyp)))

   'Max_ID_Artentyp
   Max_ID_Artentyp = CInt(r.Get34uAppSetting(cAppTitle, cSection, "Max_ID_Artentyp", CStr(Max_ID_Artentyp)))

   'IsShowTaxaSynonyme
   IsShowTaxaSynonyme = CBool(r.Get34uAppSetting(cAppTitle, cSection, "IsShowTaxaSynonyme", CStr(IsShowTaxaSynonyme)))

   'IsShowTaxaUngueltig
   IsShowTaxaUngueltig = CBool(r.Get34uAppSetting(cAppTitle, cSection, "IsShowTaxaUngueltig", CStr(IsShowTaxaUngueltig)))

   'Delete_Rows
   Delete_Rows = CInt(r.Get34uAppSetting(cAppTitle, cSection, "Delete_Rows", CStr(Delete_Rows)))

   'WorkerItem_SplitterRows
   WorkerItem_SplitterRows = CInt(r.Get34uAppSetting(cAppTitle, cSection, "WorkerItem_SplitterRows", CStr(WorkerItem_SplitterRows)))

   'IsUseListItemStyles
   IsUseListItemStyles = CBool(r.Get34uAppSetting(cAppTitle, cSection, "IsUseListItemStyles", CStr(IsUseListItemStyles)))

   'IsOnlyBundeslandArten
   IsOnlyBundeslandArten = CBool(r.Get34uAppSetting(cAppTitle, cSection, "IsOnlyBundeslandArten", CStr(IsOnlyBundeslandArten)))

   'IsAlertBundeslandArten
   IsAlertBundeslandArten = CBool(r.Get34uAppSetting(cAppTitle, cSection, "IsAlertBundeslandArten", CStr(IsAlertBundeslandArten)))

   r = Nothing

 End Sub

 ''' <summary>
 ''' Writes the registry settings first. The database parameters follow only when a connection
 ''' object exists, so without one they are not saved. Booleans go to the registry as "1" or "0",
 ''' which CBool reads back in ReadFromRegistry. IsLogForDaten and ArtDisplayModus are written
 ''' through their getters, so a BirdBase edition saves logging as "1" and saves the mapped display
 ''' mode.
 ''' </summary>
 Public Sub Store()
   Dim r As NORNERIO.Standard.BaseClasses.clsRegistry

   If _App Is Nothing Then Exit Sub
   r = _App.NetObjects.Registry

   'IsOpenDataBaseWithWriteProtection
   r.Save34uAppSetting(cAppTitle, cSection, "OpenDataBaseWithWriteProtection", IIf(IsOpenDataBaseWithWriteProtection = True, "1", "0"))

   'IsCheckUpdate
   r.Save34uAppSetting(cAppTitle, cSection, "CheckUpdate", IIf(IsCheckUpdate = True, "1", "0"))

   'IsInfoBackupDataBase
   r.Save34uAppSetting(cAppTitle, cSection, "InfoBackupDataBase", IIf(Me.IsInfoBackupDataBase = True, "1", "0"))

   'IsLogForDaten
   r.Save34uAppSetting(cAppTitle, cSection, "IsLogForDaten", IIf(IsLogForDaten = True, "1", "0"))

   'IsReportErrors
   r.Save34uAppSetting(cAppTitle, cSection, "ReportErrors", IIf(Me.IsReportErrors = True, "1", "0"))

   'FundpunktIcon
   r.Save34uAppSetting(cAppTitle, cSection, "FundpunktIcon", CStr(Me.FundpunktIcon))

   'Min_ID_Artentyp
   r.Save34uAppSetting(cAppTitle, cSection, "Min_ID_Artentyp", CStr(Min_ID_Artentyp))

   'Max_ID_Artentyp
   r.Save34uAppSetting(cAppTitle, cSection, "Max_ID_Artentyp", CStr(Max_ID_Artentyp))

   'IsShowTaxaSynonyme
   r.Save34uAppSetting(cAppTitle, cSection, "IsShowTaxaSynonyme", IIf(IsShowTaxaSynonyme = True, "1", "0"))

   'IsShowTaxaUngueltig
   r.Save34uAppSetting(cAppTitle, cSection, "IsShowTaxaUngueltig", IIf(IsShowTaxaUngueltig = True, "1", "0"))

   'Delete_Rows
   r.Save34uAppSetting(cAppTitle, cSection, "Delete_Rows", CStr(Delete_Rows))

   'WorkerItem_SplitterRows
   r.Save34uAppSetting(cAppTitle, cSection, "WorkerItem_SplitterRows", CStr(WorkerItem_SplitterRows))

   'IsUseListItemStyles
   r.Save34uAppSetting(cAppTitle, cSection, "IsUseListItemStyles", IIf(IsUseListItemStyles = True, "1", "0"))

   'IsOnlyBundeslandArten
   r.Save34uAppSetting(cAppTitle, cSection, "IsOnlyBundeslandArten", IIf(IsOnlyBundeslandArten = True, "1", "0"))

   'IsAlertBundeslandArten
   r.Save34uAppSetting(cAppTitle, cSection, "IsAlertBundeslandArten", IIf(IsAlertBundeslandArten = True, "1", "0"))

   'ArtDisplayModus
   r.Save34uAppSetting(cAppTitle, cSection, "ArtDisplayModus", CStr(Me.ArtDisplayModus))

   r = Nothing

   '###################################################

   If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

   ' Bundesland is written as its enum number, the numeric form that ReadFromDataBase checks for.
   _App.Database.Parameter.SetParameter(clsEnums.eParameter.Bundesland, CStr(Bundesland))

   'Biotop
   _App.Database.Parameter.SetParameter(clsEnums.eParameter.BiotopTyp, CStr(ID_Biotop))

   'IsLogForDaten
   _App.Database.Parameter.SetParameter(clsEnums.eParameter.LogForDaten, IIf(IsLogForDaten, "1", "0"))
   ' The biotope combo dataset is refreshed after the parameters are written, so the lists pick up
   ' the newly saved ID_Biotop.
   _App.NetObjects.ComboBoxDatasets.Refresh(clsComboBoxDatasets.eComboDatasetTyp.Biotop)

   'Std EPSG Database
   _App.Database.Parameter.StdEPSGDatabase = StdEPSG

 End Sub
#End Region

 ''' <summary>
 ''' Loads immediately. Pass a non-null application, since the edition-dependent getters dereference
 ''' it without a check.
 ''' </summary>
 Sub New(ByVal Application As clsApplication)

   _App = Application
   LoadData()

 End Sub

End Class
