' Collects the settings for an FFH monitoring export to an XML file, either for a species (Arten)
' or for a habitat type (LRT), in a wizard dialog. The constructor fills the fixed choice lists
' through InitForm. Assigning ExportType runs RefreshDesign, which shows the matching selector,
' fills the reporting period list and restores the last inputs for that export type from the
' registry. Leaving the selection page validates the inputs, runs RefreshUGs to query and filter
' the matching study areas, and proposes an output file name. Finishing writes the inputs back to
' the registry, and the caller then reads the results through the public read-only properties.
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.UserControls
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls

Namespace DevEx
Public Class frmAssiExportFFH

#Region "Members"

  ''' <summary>
  ''' Registry section shared by RefreshDesign (read) and WizardControl_Finish (write). The value
  ''' names inside it carry an "Arten" or "LRT" suffix, so each export type keeps its own remembered
  ''' settings.
  ''' </summary>
  Private Const cRegistryName As String = "Assistents.frmAssiExportFFH"

  ''' <summary>
  ''' Application context passed to the constructor. It supplies the database, the registry access,
  ''' the FFH period and code functions and the app title used in messages.
  ''' </summary>
  Private _App As clsApplication = Nothing
  ''' <summary>
  ''' Set to True only while InitForm fills the combos.
  ''' </summary>
  Private _IsLoading As Boolean = False
  ''' <summary>
  ''' Defaults to Arten, but RefreshDesign does not run until the property setter is used, so the
  ''' period list and the stored values load only when the caller assigns ExportType.
  ''' </summary>
  Private _ExportType As eType = eType.Arten
  ''' <summary>
  ''' Path the user last picked in the save dialog. It stays empty until that dialog returns a file
  ''' and is handed to clsAusgabedatei.Pruefen before finishing.
  ''' </summary>
  Private _AusgabedateiBestaetigt As String = ""

#End Region

#Region "Properties"

  ''' <summary>
  ''' Numeric values 1 and 2. The Select Case blocks throughout the form branch on these two members
  ''' only.
  ''' </summary>
  Public Enum eType
    Arten = 1
    LRT = 2
  End Enum

  ''' <summary>
  ''' Every assignment calls RefreshDesign, which rebuilds the period list and overwrites all inputs
  ''' with registry values. Assigning it after the user has edited the form discards those edits.
  ''' </summary>
  Public Property ExportType As eType
    Get
      Return _ExportType
    End Get
    Set
      _ExportType = value
      Me.RefreshDesign()
    End Set
  End Property

  Public ReadOnly Property Filename As String
    Get
      Return Me.txtFileName.Value
    End Get
  End Property

  ''' <summary>
  ''' Returns 0 when the filter box holds no numeric value. The form treats 0 as "no species
  ''' chosen", both in BeforeNext and in RefreshUGs.
  ''' </summary>
  Public ReadOnly Property ID_Art As Integer
    Get
      If Not clsGlobalFunctions.IsNumber(Me.txtArt.Value) Then Return 0
      Return Me.txtArt.Value
    End Get
  End Property

  ''' <summary>
  ''' Same convention as ID_Art: a non-numeric value in the LRT box yields 0, which means nothing is
  ''' selected.
  ''' </summary>
  Public ReadOnly Property ID_LRT As Integer
    Get
      If Not clsGlobalFunctions.IsNumber(Me.txtLRT.Value) Then Return 0
      Return Me.txtLRT.Value
    End Get
  End Property

  ''' <summary>
  ''' Returns the item value of the period combo, which RefreshDesign sets to the period end year
  ''' rather than the displayed "from bis to" text. 0 means no period chosen.
  ''' </summary>
  Public ReadOnly Property Jahr As Integer
    Get
      If Not clsGlobalFunctions.IsNumber(Me.cboJahr.Value) Then Return 0
      Return Me.cboJahr.Value
    End Get
  End Property

  ''' <summary>
  ''' A non-numeric combo value yields 0. Otherwise the stored integer is cast to the region enum,
  ''' and the "- keine Auswahl -" entry maps to Unknown.
  ''' </summary>
  Public ReadOnly Property BioReg As clsEnums.eBioGeogrRegion
    Get
      If Not clsGlobalFunctions.IsNumber(Me.cboBioGeoRegion.Value) Then Return 0
      Return CType(Me.cboBioGeoRegion.Value, clsEnums.eBioGeogrRegion)
    End Get
  End Property

  ''' <summary>
  ''' 0 means no state chosen, which BeforeNext rejects before any query runs.
  ''' </summary>
  Public ReadOnly Property Bundesland As Enums.eBundeslaender
    Get
      If Not clsGlobalFunctions.IsNumber(Me.cboBundesland.Bundesland) Then Return 0
      Return Me.cboBundesland.Bundesland
    End Get
  End Property

  ''' <summary>
  ''' The Yes/No combos use value 1 for "Ja" and 2 for "Nein", so only "Ja" gives True. An empty
  ''' selection counts as No.
  ''' </summary>
  Private ReadOnly Property OnlyBundesmonitoring As Boolean
    Get
      Return (Me.cboBundesmonitoring.Value = CStr(1))
    End Get
  End Property

  Private ReadOnly Property OnlyUsedUGs As Boolean
    Get
      Return (Me.cboOnlyUsedUGs.Value = CStr(1))
    End Get
  End Property

  Public ReadOnly Property Personenkennzeichen As String
    Get
      Return Me.txtPersonenkennzeichen.Value
    End Get
  End Property

  ''' <summary>
  ''' Builds a new collection on every read from the list items whose check state is exactly
  ''' Checked. Unchecked and indeterminate items are skipped. The values are the formatted GUID
  ''' strings that RefreshUGs stored as item values.
  ''' </summary>
  Public ReadOnly Property UGs As clsGUIDCollection
    Get
      Dim Result As New clsGUIDCollection(Me._App)

      For i As Integer = 0 To Me.lstUGs.Items.Count - 1
        If Me.lstUGs.Items(i).CheckState <> CheckState.Checked Then Continue For
        Result.Add(CType(Me.lstUGs.Items(i).Value, String))
      Next

      Return Result
    End Get
  End Property

#End Region

#Region "Initialisierung"

  ''' <summary>
  ''' InitializeComponent must run before InitForm because InitForm fills controls it creates.
  ''' Registry values are not loaded here; that happens when ExportType is assigned.
  ''' </summary>
  Public Sub New(ByVal Application As clsApplication)
    MyBase.New()
    InitializeComponent()
    _App = Application

    ' Initialisierungen
    Me.InitForm()
  End Sub

  ''' <summary>
  ''' Sets the title and shows only the selector for the current export type. It then refills the
  ''' period combo and restores every input from the registry values for that type.
  ''' </summary>
  Public Sub RefreshDesign()
    Me.Text = If(Me.ExportType = eType.LRT, "FFH-Monitoring exportieren (LRT)", "FFH-Monitoring exportieren (Arten)")

    Me.itemLRT.Visibility = If(Me.ExportType = eType.LRT, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)
    Me.itemArt.Visibility = If(Me.ExportType = eType.Arten, DevExpress.XtraLayout.Utils.LayoutVisibility.Always, DevExpress.XtraLayout.Utils.LayoutVisibility.Never)

    'Jahrescombo füllen
    Dim FromYear, ToYear As Integer, ActYear As Integer = 0
    ' The combo is cleared first, so repeated calls through the ExportType setter do not duplicate
    ' periods.
    Me.cboJahr.Clear()
    Me.cboJahr.IsSorted = True
    ' Adds one item per period number, from 3 up to the period that contains the current year.
    ' Each item's value is the period end year, and its text shows both bounds plus one. For
    ' example, start 2012 and end 2018 give value 2018 and the text "2013 bis 2019". ActYear
    ' becomes the end year of the period spanning the current year. It stays 0 if no listed period
    ' spans the current year, and it is used only as the registry default.
    For i As Integer = 3 To Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(DateAndTime.Now.Year)
      FromYear = Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
      ToYear = Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)
      Me.cboJahr.AddItem(ToYear, CStr(FromYear + 1) & " bis " & CStr(ToYear + 1), "", Nothing)
      If FromYear <= DateAndTime.Now.Year AndAlso ToYear >= DateAndTime.Now.Year Then ActYear = ToYear
    Next

    'Registry
    Select Case Me.ExportType
      ' Restores the Arten inputs. The defaults are an empty file name, species 0, the current
      ' period, Unknown region, "Ja" for both flags and state 0.
      Case eType.Arten
        Me.txtFileName.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "FileNameArten", "")
        ' CheckCombo loads the species data before the value is set. CInt throws if the stored
        ' ID_Art text is not numeric.
        Me.CheckCombo(Me.txtArt, CInt(Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "ID_Art", "0")))
        Me.cboJahr.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "JahrArten", CStr(ActYear))
        Me.txtPersonenkennzeichen.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "PersonenkennzeichenArten", "")
        Me.cboBioGeoRegion.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BioGeoRegionArten", CStr(CInt(clsEnums.eBioGeogrRegion.Unknown))) 'Wenn kein Wert da, dann lieber unbekannt setzen, dann muss der Nutzer die Auswahl treffen (durch die vielen Probleme mit unbekannten BioGeoRegions).
        ' The stored "1" or "0" is converted to Boolean when passed to JaNeinSetzen, so "1"
        ' selects "Ja" and "0" selects "Nein". These are the same strings WizardControl_Finish
        ' writes.
        JaNeinSetzen(Me.cboBundesmonitoring, Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", CStr(1)))
        JaNeinSetzen(Me.cboOnlyUsedUGs, Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyUsedUGsArten", CStr(1)))
        Me.cboBundesland.Bundesland = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BundeslandArten", "0")

      ' Same restore steps as the Arten branch, but reading the LRT-suffixed values and filling
      ' the LRT selector instead of the species one.
      Case eType.LRT
        Me.txtFileName.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "FileNameLRT", "")
        Me.CheckCombo(Me.txtLRT, CInt(Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "ID_LRT", "0")))
        Me.cboJahr.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(ActYear))
        Me.txtPersonenkennzeichen.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "PersonenkennzeichenLRT", "")
        Me.cboBioGeoRegion.Value = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BioGeoRegionLRT", CStr(CInt(clsEnums.eBioGeogrRegion.Unknown))) 'Wenn kein Wert da, dann lieber unbekannt setzen, dann muss der Nutzer die Auswahl treffen (durch die vielen Probleme mit unbekannten BioGeoRegions).
        JaNeinSetzen(Me.cboBundesmonitoring, Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", CStr(1)))
        JaNeinSetzen(Me.cboOnlyUsedUGs, Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyUsedUGsLRT", CStr(1)))
        Me.cboBundesland.Bundesland = Me._App.NetObjects.Registry.Get34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BundeslandLRT", "0")

    End Select
  End Sub

  ''' <summary>
  ''' Fills the lists that do not depend on the export type. It runs once from the constructor,
  ''' before any registry values are applied.
  ''' </summary>
  Private Sub InitForm()

    Me._IsLoading = True

    'Biogeographische Regionen füllen
    With Me.cboBioGeoRegion
      .Clear()
      .IsSorted = True
      ' The Unknown entry is what a missing registry value restores to. RefreshUGs and BeforeNext
      ' both refuse to continue while it is selected.
      .AddItem(CInt(clsEnums.eBioGeogrRegion.Unknown), "- keine Auswahl -", "", Nothing)
      .AddItem(CInt(clsEnums.eBioGeogrRegion.Alpin), "Alpin", "", Nothing)
      .AddItem(CInt(clsEnums.eBioGeogrRegion.Atlantische), "Atlantisch", "", Nothing)
      .AddItem(CInt(clsEnums.eBioGeogrRegion.Kontinental), "Kontinental", "", Nothing)
    End With

    'Bundesländer
    With Me.cboBundesland
      ' Configures which extra entries the state selector offers: a "no item" entry and AWZ are
      ' included, DL is not.
      .IncludeNoItem = True
      .IncludeAWZ = True
      .IncludeDL = False
    End With

    'Ja/Nein
    For Each _Combo As Standard.Controls.DevEx.Eingabe In {Me.cboBundesmonitoring, Me.cboOnlyUsedUGs}
      With _Combo
        .Clear()
        .AddItem(1, "Ja", "", Nothing)
        .AddItem(2, "Nein", "", Nothing)
        .IsButtonVisible = False
      End With
    Next

    Me._IsLoading = False

  End Sub

#End Region

#Region "Private Methoden"

  ''' <summary>
  ''' Fills lstUGs from two queries that differ only in the location type joined: FFH_Monitoring
  ''' first, then Artvorkommen. Rows from both are merged. Each location GUID is added at most once,
  ''' and only if its state matches the selection and its region, taken from the BfN ID or else from
  ''' the coordinates, matches too. All found items are ticked. The function returns False when
  ''' inputs are missing or nothing matched.
  ''' </summary>
  Private Function RefreshUGs() As Boolean
    'Zielsetzung: Liste der UGs, die zum entsprechenden LRT auftauchen, erstellen.
    'Ggf. beschränken auf Bundesmonitoring und ausgewählte Bundesmonotoringperiode.
    Dim SQL As New System.Text.StringBuilder, _DS As DataSet
    Dim iID_Ort_bfn As String, X As Double, Y As Double, BioReg As clsEnums.eBioGeogrRegion
    Dim FoundGeom As New List(Of String)

    ' These two checks come before the list is cleared, so failing them leaves the previous list
    ' as it was. The species or LRT check runs after the clear and leaves the list empty.
    If Me.Jahr = 0 Then Return False
    If Me.BioReg = clsEnums.eBioGeogrRegion.Unknown Then Return False
    'Kein Check des Bundeslandes (ist immer gegeben)

    Me.lstUGs.Items.Clear()

    Select Case Me.ExportType
      Case eType.LRT
        ' Selects non-deleted locations with the chosen LRT that are flagged for the chosen
        ' period. The flag column name comes from GetFFHDataPeriodNumberFlagField. The LEFT JOIN
        ' combined with "NOT ... IS NULL" keeps only locations that have an FFH_Monitoring
        ' location-type row.
        If Me.ID_LRT = 0 Then Return False
        SQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=" & CInt(clsEnums.eOrtstypen.FFH_Monitoring).ToString & " ")
        ' This join is restricted to the detail entry ID_Ort_FFH_BFN. When the Bundesmonitoring
        ' filter tests its ID_Referenz in the WHERE clause, locations without such a detail row
        ' drop out as well.
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.ID_Ort_FFH_BFN).ToString & " ")
        SQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_LRT_FFH_BfN=" & Me.ID_LRT & " AND ")
        SQL.Append(Me._App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Me.Jahr) & "=1 ")

        'Nur Bundesmonitoring?
        If Me.OnlyBundesmonitoring Then SQL.Append("AND tblGeometrieDetails.ID_Referenz=" & CInt(clsEnums.eZusatzinfores_FFH.AT_Bundesmonitoring).ToString & " ")

        'UGs mit Bewertungen oder erloschene
        If Me.OnlyUsedUGs Then
          ' Keeps locations that have an LRT assessment whose Jahr lies within the selected
          ' period, or a Status_vorhanden detail equal to '1'. If the period functions return 2013
          ' and 2018, the range reads "BETWEEN 2013 AND 2018". The detail value is compared after
          ' a CAST on NativeX, after to_char on PostgreSQL, and directly on other systems.
          SQL.Append("AND (")
          SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung WHERE ID_LRT=" & Me.ID_LRT & " AND Jahr BETWEEN " & Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) & " AND " & Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)) & ") OR ")
          Select Case Me._App.Database.DBMS 'Erloschene
            Case Enums.eDBMS.NativeX
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case Enums.eDBMS.ePostGreSQL
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND to_char(Wert)='1')")
            Case Else
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND Wert='1')")
          End Select '01.03.2021
          SQL.Append(")")
        End If

      Case eType.Arten
        ' Arten branch: the same filters, applied to ID_Art_FFH_BfN instead of the LRT column.
        If Me.ID_Art = 0 Then Return False
        SQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=" & CInt(clsEnums.eOrtstypen.FFH_Monitoring).ToString & " ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.ID_Ort_FFH_BFN).ToString & " ")
        SQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_Art_FFH_BfN=" & Me.ID_Art & " AND ")
        SQL.Append(Me._App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Me.Jahr) & "=1 ")

        'Nur Bundesmonitoring?
        If Me.OnlyBundesmonitoring Then SQL.Append("AND tblGeometrieDetails.ID_Referenz=" & CInt(clsEnums.eZusatzinfores_FFH.AT_Bundesmonitoring).ToString & " ")

        'UGs mit Bewertungen oder erloschene
        If Me.OnlyUsedUGs Then
          SQL.Append("AND (")
          ' For species, the assessment must come from tblFFHBewertung with Flag_Zeitraum=0 and
          ' the chosen ID_Art, within the same period range as in the LRT branch.
          SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE Flag_Zeitraum=0 AND ID_Art=" & Me.ID_Art & " AND Jahr BETWEEN " & Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) & " AND " & Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)) & ") OR ")
          Select Case Me._App.Database.DBMS 'Erloschene
            Case Enums.eDBMS.NativeX
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case Enums.eDBMS.ePostGreSQL
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND to_char(Wert)='1')")
            Case Else
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND Wert='1')")
          End Select '01.03.2021
          SQL.Append(")")
        End If

    End Select
    ' Only the first table of the result is read.
    _DS = Me._App.Database.GetDataset(SQL.ToString)
    Dim ce As DevExpress.XtraEditors.Controls.CheckedListBoxItem
    For Each Zeile As DataRow In _DS.Tables(0).Rows
      ' GUIDs are normalized with FormatGUID_Std before the lookup, so the same location written
      ' in different notations counts once. FoundGeom holds only GUIDs that were actually added,
      ' so a row rejected by the state or region test does not block a later row with the same
      ' GUID.
      If FoundGeom.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Zeile("GUID_Ort"), "").ToString)) Then Continue For

      BioReg = clsEnums.eBioGeogrRegion.Unknown

      ' The BfN ID is normalized through GetFFHIDOrtBfN. The same value then drives the region
      ' lookup, the state check and the list label.
      iID_Ort_bfn = Me._App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(Standard.Components.clsGlobalFunctions.NZ(Zeile("ID_Ort_FFH_BFN"), "")))
      ' Missing coordinates become 0. They matter only when the BfN ID yields no region.
      X = CDbl(Standard.Components.clsGlobalFunctions.NZ(Zeile.Item("xWGS84"), 0))
      Y = CDbl(Standard.Components.clsGlobalFunctions.NZ(Zeile.Item("yWGS84"), 0))
      BioReg = Me._App.NetObjects.Functions.GetFFHBioReg(iID_Ort_bfn)
      ' The coordinate lookup runs only when the ID-based lookup returns Unknown. Rows that stay
      ' Unknown never match, because Me.BioReg cannot be Unknown at this point.
      If BioReg = clsEnums.eBioGeogrRegion.Unknown Then BioReg = Me._App.NetObjects.Functions.GetFFHBioReg(X, Y)

      'Passt das Bundesland?
      If Not Me._App.NetObjects.Functions.GetBundeslandFromFFHCode(iID_Ort_bfn) = Me.Bundesland Then Continue For

      If BioReg = Me.BioReg Then
        ' The item value is the normalized GUID, which UGs later reads back. The visible text
        ' comes from Eintragstext.
        ce = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Zeile("GUID_Ort"), "").ToString))
        ce.Description = Eintragstext(CStr(Standard.Components.clsGlobalFunctions.NZ(Zeile("Ortsbezeichnung"), "")), iID_Ort_bfn)
        Me.lstUGs.Items.Add(ce)
        FoundGeom.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Zeile("GUID_Ort"), "").ToString))
      End If
    Next
    _DS.Dispose()
    ' The builder is emptied so the second query can be assembled in it.
    SQL.Clear()

    'Gibt es in der Tabelle Untersuchungsgebiete, die keine Geometrie haben?
    Select Case Me.ExportType
      ' The second query repeats the first one's filters but requires location type Artvorkommen.
      ' Its rows go through the same loop against the same FoundGeom, so a location returned by
      ' both queries appears only once.
      Case eType.LRT
        ' Cannot fail here, because the same check already passed before the first query.
        If Me.ID_LRT = 0 Then Return False
        SQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=" & CInt(clsEnums.eOrtstypen.Artvorkommen).ToString & " ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.ID_Ort_FFH_BFN).ToString & " ")
        SQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_LRT_FFH_BfN=" & Me.ID_LRT & " AND ")
        SQL.Append(Me._App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Me.Jahr) & "=1 ")

        'Nur Bundesmonitoring?
        If Me.OnlyBundesmonitoring Then SQL.Append("AND tblGeometrieDetails.ID_Referenz=" & CInt(clsEnums.eZusatzinfores_FFH.AT_Bundesmonitoring).ToString & " ")

        'UGs mit Bewertungen oder erloschene
        If Me.OnlyUsedUGs Then
          SQL.Append("AND (")
          SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung WHERE ID_LRT=" & Me.ID_LRT & " AND Jahr BETWEEN " & Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) & " AND " & Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)) & ") OR ")
          Select Case Me._App.Database.DBMS 'Erloschene
            Case Enums.eDBMS.NativeX
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case Enums.eDBMS.ePostGreSQL
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND to_char(Wert)='1')")
            Case Else
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND Wert='1')")
          End Select '01.03.2021
          SQL.Append(")")
        End If

      Case eType.Arten
        If Me.ID_Art = 0 Then Return False
        SQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=" & CInt(clsEnums.eOrtstypen.Artvorkommen).ToString & " ")
        SQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.ID_Ort_FFH_BFN).ToString & " ")
        SQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_Art_FFH_BfN=" & Me.ID_Art & " AND ")
        SQL.Append(Me._App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Me.Jahr) & "=1 ")

        'Nur Bundesmonitoring?
        If Me.OnlyBundesmonitoring Then SQL.Append("AND tblGeometrieDetails.ID_Referenz=" & CInt(clsEnums.eZusatzinfores_FFH.AT_Bundesmonitoring).ToString & " ")

        'UGs mit Bewertungen oder erloschene
        If Me.OnlyUsedUGs Then
          SQL.Append("AND (")
          SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE Flag_Zeitraum=0 AND ID_Art=" & Me.ID_Art & " AND Jahr BETWEEN " & Me._App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Me.Jahr) & " AND " & Me._App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(Me._App.NetObjects.Functions.GetFFHDataPeriodNumber(Me.Jahr)) & ") OR ")
          Select Case Me._App.Database.DBMS 'Erloschene
            Case Enums.eDBMS.NativeX
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case Enums.eDBMS.ePostGreSQL
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND to_char(Wert)='1')")
            Case Else
              SQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=" & CInt(clsEnums.eZusatzinfo_FFH.Status_vorhanden).ToString & " AND Wert='1')")
          End Select '01.03.2021
          SQL.Append(")")
        End If

    End Select
    ' The Rows.Count guard below only skips the loop. Dispose runs in either case.
    _DS = Me._App.Database.GetDataset(SQL.ToString)

    If _DS.Tables(0).Rows.Count > 0 Then
      For Each Zeile As DataRow In _DS.Tables(0).Rows
        If FoundGeom.Contains(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Zeile("GUID_Ort"), "").ToString)) Then Continue For

        BioReg = clsEnums.eBioGeogrRegion.Unknown

        iID_Ort_bfn = Me._App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(Standard.Components.clsGlobalFunctions.NZ(Zeile("ID_Ort_FFH_BFN"), "")))
        X = CDbl(Standard.Components.clsGlobalFunctions.NZ(Zeile.Item("xWGS84"), 0))
        Y = CDbl(Standard.Components.clsGlobalFunctions.NZ(Zeile.Item("yWGS84"), 0))
        BioReg = Me._App.NetObjects.Functions.GetFFHBioReg(iID_Ort_bfn)
        If BioReg = clsEnums.eBioGeogrRegion.Unknown Then BioReg = Me._App.NetObjects.Functions.GetFFHBioReg(X, Y)

        'Passt das Bundesland?
        If Not Me._App.NetObjects.Functions.GetBundeslandFromFFHCode(iID_Ort_bfn) = Me.Bundesland Then Continue For

        If BioReg = Me.BioReg Then
          ce = New DevExpress.XtraEditors.Controls.CheckedListBoxItem(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Zeile("GUID_Ort"), "").ToString))
          ce.Description = Eintragstext(CStr(Standard.Components.clsGlobalFunctions.NZ(Zeile("Ortsbezeichnung"), "")), iID_Ort_bfn)
          Me.lstUGs.Items.Add(ce)
          FoundGeom.Add(Standard.Components.clsGlobalFunctions.FormatGUID_Std(Standard.Components.clsGlobalFunctions.NZ(Zeile("GUID_Ort"), "").ToString))
        End If
      Next
    End If
    _DS.Dispose()

    ' Sorts the merged list and then ticks every entry, so by default all found study areas go
    ' into the export. The user can untick entries on the next page.
    Me.lstUGs.SortOrder = SortOrder.Ascending
    For i As Integer = 0 To Me.lstUGs.Items.Count - 1
      Me.lstUGs.SetItemChecked(i, True)
    Next

    ' True if at least one study area passed the state and region tests in either query.
    Return (Me.lstUGs.Items.Count > 0)

  End Function

  ''' <summary>
  ''' Label for a study area entry. An empty ID returns the name alone, and so does an ID equal to
  ''' the name ignoring case and surrounding spaces. Otherwise the trimmed ID is appended in
  ''' brackets, so "Moor Nord" with " X1 " gives "Moor Nord (X1)".
  ''' </summary>
  Private Function Eintragstext(Ortsbezeichnung As String, ID_Ort_BfN As String) As String
    If ID_Ort_BfN.Trim = "" Then Return Ortsbezeichnung
    If String.Equals(Ortsbezeichnung.Trim, ID_Ort_BfN.Trim, StringComparison.OrdinalIgnoreCase) Then Return Ortsbezeichnung
    Return Ortsbezeichnung & " (" & ID_Ort_BfN.Trim & ")"
  End Function

  ''' <summary>
  ''' Acts only when Control is, by reference, txtArt or txtLRT; any other control is ignored. It
  ''' loads the combo data from ComboBoxDatasets when the box has no table or the dataset is not
  ''' cached, and otherwise reuses the table after ClearValues. It then refreshes if required and
  ''' assigns the value, with an empty value becoming "0".
  ''' </summary>
  Private Sub CheckCombo(ByVal Control As Object, sValue As String)

    Dim VisibleCols As New List(Of String), DisplayMember As String = ""
    If Control Is Me.txtArt Then
      ' The species box always uses the fixed display column "Art_User_Display". The LRT box below
      ' takes its display column from the dataset definition instead.
      DisplayMember = "Art_User_Display"
      If sValue.Trim = "" Then sValue = "0"
      ' Rebuilds the data table when the box has none yet or when the shared cache no longer holds
      ' the species dataset.
      If Me.txtArt.DataTable Is Nothing OrElse Not Me._App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArt_UserDisplay) Then
        VisibleCols.Clear()
        VisibleCols.Add(DisplayMember)
        With Me.txtArt
          .Type = Standard.Controls.DevEx.FilterTextBox.eType.Filter
          .OwnerForm = Me.ParentForm
          .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArt_UserDisplay, True, 0, clsEnums.eAddInType.None, "", ""), DisplayMember, Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArt_UserDisplay), VisibleCols)
        End With
      Else
        ' When reusing the existing table, the visible columns and the display member are reset to
        ' the single display column.
        VisibleCols.Clear()
        VisibleCols.Add(DisplayMember)
        Me.txtArt.VisibleColumns = VisibleCols
        Me._App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArt_UserDisplay)
      End If
      If Me.txtArt.DisplayMember <> DisplayMember Then Me.txtArt.DisplayMember = DisplayMember
      With Me.txtArt
        ' The refresh runs before the value is assigned, so the value is set against the current
        ' rows.
        If .MustRefresh Then .Refresh()
        .Value = sValue
      End With
    End If
    If Control Is Me.txtLRT Then
      If sValue.Trim = "" Then sValue = "0"
      ' Same reload condition as for species, here checked against the LRT dataset.
      If Me.txtLRT.DataTable Is Nothing OrElse Not Me._App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT_UserDisplay) Then
        VisibleCols.Clear()
        VisibleCols.Add(Me._App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT_UserDisplay))
        With Me.txtLRT
          .Type = Standard.Controls.DevEx.FilterTextBox.eType.Filter
          .OwnerForm = Me.ParentForm
          .AddDataTable(Me._App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT_UserDisplay, True, 0, clsEnums.eAddInType.None, "", ""), Me._App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT_UserDisplay), Me._App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT_UserDisplay), VisibleCols)
        End With
      Else
        ' Unlike the species branch, reusing the table does not reset the visible columns or the
        ' display member.
        Me._App.NetObjects.ComboBoxDatasets.ClearValues(Me.txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT_UserDisplay)
      End If
      With Me.txtLRT
        If .MustRefresh Then .Refresh()
        .Value = sValue
      End With
    End If

  End Sub

#End Region

#Region "Eigene Ereignisse"

#Region "Allgemein"

  Private Sub WizardControl_Cancel(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Cancel
    ' Closes without saving any settings to the registry.
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub

  ''' <summary>
  ''' Runs only after BeforeFinish has not cancelled. It writes each input back under the names
  ''' RefreshDesign reads for the current export type, then returns OK so the caller can read the
  ''' public properties.
  ''' </summary>
  Private Sub WizardControl_Finish(ByVal sender As Object, ByVal e As EventArgs) Handles WizardControl.Finish
    'Registry
    Select Case Me.ExportType
      Case eType.Arten
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "FileNameArten", Me.txtFileName.Value)
        ' Stored as the raw box value. RefreshDesign reads it back through CInt.
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "ID_Art", CStr(Me.txtArt.Value))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "JahrArten", CStr(CInt(Me.cboJahr.Value)))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BioGeoRegionArten", CStr(CInt(Me.cboBioGeoRegion.Value)))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "PersonenkennzeichenArten", Me.txtPersonenkennzeichen.Value)
        ' The flags are stored as "1" or "0", which RefreshDesign passes on to JaNeinSetzen as
        ' Boolean values.
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", CStr(IIf(Me.OnlyBundesmonitoring, "1", "0")))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyUsedUGsArten", CStr(IIf(Me.OnlyUsedUGs, "1", "0")))
        ' The state is stored as its integer value, matching the "0" default used when restoring.
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BundeslandArten", CStr(CInt(Me.cboBundesland.Bundesland)))
      Case eType.LRT
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "FileNameLRT", Me.txtFileName.Value)
        ' Same values as the Arten branch, stored under the LRT-suffixed names.
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "ID_LRT", CStr(Me.txtLRT.Value))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(CInt(Me.cboJahr.Value)))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BioGeoRegionLRT", CStr(CInt(Me.cboBioGeoRegion.Value)))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "PersonenkennzeichenLRT", Me.txtPersonenkennzeichen.Value)
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", CStr(IIf(Me.OnlyBundesmonitoring, "1", "0")))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "OnlyUsedUGsLRT", CStr(IIf(Me.OnlyUsedUGs, "1", "0")))
        Me._App.NetObjects.Registry.Save34uFormSetting(Me._App.Version.AppTitle, cRegistryName, "BundeslandLRT", CStr(CInt(Me.cboBundesland.Bundesland)))

    End Select

    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub

#End Region

#Region "Page_FileName"

  Private Sub txtFileName_ButtonClick() Handles txtFileName.ButtonClick
    ' Opens a save dialog filtered to XML files. If the dialog is cancelled or returns an empty
    ' name, nothing changes. Otherwise the chosen path goes into the text box and into
    ' _AusgabedateiBestaetigt.
    Dim _OpenDialog As New SaveFileDialog

    'Dialogbox anlegen
    Dim Path As String = Me.txtFileName.Value
    With _OpenDialog
      .Filter = "FFH-Monitoring-Export-Dateien|*.xml"
      .FilterIndex = 1
      'Init path
      If Path <> "" Then
        ' Only the folder of the current entry is used as the start directory. An empty entry
        ' leaves the start directory empty.
        Dim FI As New System.IO.FileInfo(Path)
        Path = FI.DirectoryName
      End If
      .InitialDirectory = Path
      .Title = "FFH-Monitoring exportieren"
      .CheckPathExists = True
      ' Restores the process working directory after the dialog closes.
      .RestoreDirectory = True
      .DefaultExt = "*.xml"

      'Suchendialog öffnen
      If .ShowDialog(Me) <> System.Windows.Forms.DialogResult.OK Then Exit Sub

      Path = .FileName
      If Path = "" Then Exit Sub
    End With

    Me.txtFileName.Value = Path
    ' Records this path as the one the user confirmed through the dialog, for the check in
    ' BeforeFinish.
    Me._AusgabedateiBestaetigt = Path
  End Sub

#End Region


#End Region

  ''' <summary>
  ''' True selects 1 ("Ja") and False selects 2 ("Nein"), matching the values InitForm gives these
  ''' combos.
  ''' </summary>
  Private Shared Sub JaNeinSetzen(ByVal Feld As Standard.Controls.DevEx.Eingabe, ByVal Wert As Boolean)
    Feld.Value = CStr(If(Wert, 1, 2))
  End Sub

  ''' <summary>
  ''' Blocks finishing whenever clsAusgabedatei.Pruefen returns False. It receives the file box, the
  ''' required extension and the path last confirmed through the save dialog.
  ''' </summary>
  Private Sub WizardControl_BeforeFinish(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeFinish
    If Not clsAusgabedatei.Pruefen(Me._App, Me.txtFileName, ".xml", Me._AusgabedateiBestaetigt) Then
      e.Cancel = True
    End If
  End Sub

  ''' <summary>
  ''' Validates the page being left and cancels the step on the first failure. On the selection page
  ''' it checks period, state, region and the species or LRT in that order, then loads the study
  ''' areas and proposes a file name. On the study area page at least one area must stay ticked.
  ''' </summary>
  Private Sub WizardControl_BeforeNext(sender As Object, e As CancelEventArgs) Handles WizardControl.BeforeNext
    ' Bundesland here is a local string holding the state abbreviation, while Me.Bundesland still
    ' reads the property.
    Dim Bundesland As String, Pfad As String
    ' The builder is used here only to assemble the proposed file name.
    Dim SQL As New System.Text.StringBuilder
    Select Case Me.WizardControl.SelectedPage.Name

      Case Me.Page_Auswahl.Name
        If Me.Jahr = 0 Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Kein Berichtszeitraum ausgewählt",
                                                             "Bitte wählen Sie einen Berichtszeitraum für den Export aus.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Exit Sub
        End If
        If Me.Bundesland = 0 Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Kein Bundesland ausgewählt",
                                                             "Bitte wählen Sie ein Bundesland für den Export aus.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Exit Sub
        End If
        If Me.BioReg = clsEnums.eBioGeogrRegion.Unknown Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Keine Biogeographische Region ausgewählt",
                                                             "Bitte wählen Sie eine Biogeographische Region für den Export aus.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Exit Sub
        End If

        Select Case Me.ExportType
          Case eType.LRT
            If Me.ID_LRT = 0 Then
              Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Kein LRT-Typ ausgewählt",
                                                             "Bitte wählen Sie einen LRT-Typ für den Export aus.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
              e.Cancel = True
              Exit Sub
            End If
          Case eType.Arten
            If Me.ID_Art = 0 Then
              Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Keine Art ausgewählt",
                                                             "Bitte wählen Sie eine Art für den Export aus.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
              e.Cancel = True
              Exit Sub
            End If
        End Select

        ' RefreshUGs fills the list shown on the next page. An empty result keeps the user on the
        ' selection page.
        If Not Me.RefreshUGs() Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Keine Untersuchungsgebiete vorhanden",
                                                             "Es sind keine Untersuchungsgebiete für den Export vorhanden.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Exit Sub
        End If

        SQL.Clear()
        ' The file name has the form "<today>_<state>_<region>_<code>_<Jahr>.xml". For example,
        ' Bayern and Alpin with the code X give "<today>_BY_ALP_X_<Jahr>.xml".
        SQL.Append(DateAndTime.Now.ToString("yyyy-MM-dd") & "_")
        Select Case Me.Bundesland
          Case Enums.eBundeslaender.Baden_Württemberg : Bundesland = "BW"
          Case Enums.eBundeslaender.Bayern : Bundesland = "BY"
          Case Enums.eBundeslaender.Berlin : Bundesland = "BE"
          Case Enums.eBundeslaender.Brandenburg : Bundesland = "BB"
          Case Enums.eBundeslaender.Bremen : Bundesland = "HB"
          Case Enums.eBundeslaender.Hessen : Bundesland = "HE"
          Case Enums.eBundeslaender.Hamburg : Bundesland = "HH"
          Case Enums.eBundeslaender.MecklenburgVorpommern : Bundesland = "MV"
          Case Enums.eBundeslaender.Niedersachsen : Bundesland = "NI"
          Case Enums.eBundeslaender.NordrheinWestfalen : Bundesland = "NW"
          Case Enums.eBundeslaender.RheinlandPfalz : Bundesland = "RP"
          Case Enums.eBundeslaender.Schleswig_Holstein : Bundesland = "SH"
          Case Enums.eBundeslaender.Saarland : Bundesland = "SL"
          Case Enums.eBundeslaender.Sachsen : Bundesland = "SN"
          Case Enums.eBundeslaender.SachsenAnhalt : Bundesland = "ST"
          Case Enums.eBundeslaender.Thüringen : Bundesland = "TH"
          Case Enums.eBundeslaender.ArbeitsgemeinschaftWasserAbfallAltlasten : Bundesland = "AW"
          Case Else : Bundesland = "TEMP" 'Kann bei Bund nicht vorkommen.
        End Select
        SQL.Append(Bundesland & "_")
        ' Unknown cannot reach this point because it was rejected above, so every case here adds
        ' an abbreviation.
        Select Case Me.BioReg
          Case clsEnums.eBioGeogrRegion.Alpin : SQL.Append("ALP_")
          Case clsEnums.eBioGeogrRegion.Atlantische : SQL.Append("ATL_")
          Case clsEnums.eBioGeogrRegion.Kontinental : SQL.Append("KON_")
        End Select

        Select Case Me.ExportType
          Case eType.LRT
            ' The LRT or species code comes from the BfN code functions for the selected ID,
            ' followed by the period end year.
            SQL.Append(Me._App.NetObjects.Functions.GetFFHBFNLRTCode(Me._App, Me.ID_LRT) & "_")
            SQL.Append(Me.Jahr)
          Case eType.Arten
            SQL.Append(Me._App.NetObjects.Functions.GetFFHBFNArtCode(Me._App, ID_Art) & "_")
            SQL.Append(Me.Jahr)
        End Select

        SQL.Append(".xml")

        ' Keeps only the folder of the current entry, or uses the desktop when the entry is empty,
        ' and replaces the file name with the proposal. _AusgabedateiBestaetigt is not updated
        ' here, so it still holds whatever the save dialog last returned.
        If Me.txtFileName.Value = "" Then
          Pfad = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
        Else
          Pfad = System.IO.Path.GetDirectoryName(Me.txtFileName.Value)
        End If
        If Not Pfad.EndsWith("\") Then Pfad &= "\"
        Pfad &= SQL.ToString
        Me.txtFileName.Value = Pfad

      ' Re-reads the ticks through UGs, so entries unticked on this page count.
      Case Me.Page_Untersuchungsgebiete.Name
        If Me.UGs.Count = 0 Then
          Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing,
                                                             "Keine Untersuchungsgebiete ausgewählt",
                                                             "Bitte wählen Sie die Untersuchungsgebiete für den Export aus.",
                                                             Me._App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
          e.Cancel = True
          Exit Sub
        End If

      ' All other pages move on without checks.
      Case Else
    End Select

  End Sub

End Class
End Namespace
