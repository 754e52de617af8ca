' Runs a wizard dialog that collects the parameters for exporting FFH monitoring evaluation data,
' either for a species (Arten) or for a habitat type (LRT). Assigning ExportType calls
' RefreshDesign, which fills the reporting-period combo and restores the last-used inputs for that
' type from form settings in the registry. The Finish handler writes those inputs back under the
' same type-suffixed keys. Leaving the selection page validates the inputs, builds the list of
' study areas through RefreshUGs and proposes a dated output file name. The caller reads the
' public read-only properties after the dialog closes with OK; the year combo stays empty until
' ExportType has been assigned at least once.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Imports System.Text
Imports NORNERIO.Standard.GIS

Public Class frmAssiExportFFH

#Region "Declarations"

    ''' <summary>
    ''' Chooses between the species and habitat-type variants: which selector is shown, which SQL
    ''' columns and evaluation tables are queried, and which registry key suffix is used.
    ''' </summary>
    Public Enum eType
        Arten = 1
        LRT = 2
    End Enum
    ''' <summary>
    ''' Form section name passed with every registry read and write, so all settings of this wizard
    ''' are kept together.
    ''' </summary>
    Private Const cRegistryName As String = "Assistents.frmAssiExportFFH"
    ''' <summary>
    ''' Source of database access, registry settings and the FFH helper functions; it is set once in
    ''' the constructor and used by nearly every method.
    ''' </summary>
    Private _App As NORNERIO.MultiBaseCS.BaseClasses.clsApplication = Nothing
    ''' <summary>
    ''' Set to True only while InitForm runs.
    ''' </summary>
    Private _IsLoading As Boolean = False
    Private _ExportType As eType = eType.Arten

#End Region

#Region "Properties"

    ''' <summary>
    ''' Every assignment, even of the same value, reloads all fields from the registry through
    ''' RefreshDesign, which overwrites anything the user has already typed.
    ''' </summary>
    Public Property ExportType As eType
        Set(value As eType)
            _ExportType = value

            RefreshDesign()
        End Set
        Get
            Return _ExportType
        End Get
    End Property
    Public ReadOnly Property Filename As String
        Get
            Return txtFileName.Value
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when the selector holds no numeric value; BeforeNext and RefreshUGs treat 0 as "no
    ''' species chosen".
    ''' </summary>
    Public ReadOnly Property ID_Art As Integer
        Get
            If IsNumber(txtArt.Value) = False Then Return 0

            Return CInt(txtArt.Value)
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when the selector holds no numeric value; BeforeNext and RefreshUGs treat 0 as "no
    ''' habitat type chosen".
    ''' </summary>
    Public ReadOnly Property ID_LRT As Integer
        Get
            If IsNumber(txtLRT.Value) = False Then Return 0

            Return CInt(txtLRT.Value)
        End Get
    End Property
    ''' <summary>
    ''' Returns the end year of the chosen reporting period, because RefreshDesign stores each
    ''' period's end year as the item value, or 0 when nothing is selected.
    ''' </summary>
    Public ReadOnly Property Jahr As Integer
        Get
            If IsNumber(cboJahr.Value) = False Then Return 0

            Return CInt(cboJahr.Value)
        End Get
    End Property
    ''' <summary>
    ''' Falls back to Nicht_Erkannt, which the validation and RefreshUGs treat as "no region
    ''' chosen".
    ''' </summary>
    Public ReadOnly Property BioReg As clsEnums.eBioGeogrRegion
        Get
            If IsNumber(cboBioGeoRegion.Value) = False Then Return clsEnums.eBioGeogrRegion.Nicht_Erkannt

            Return CInt(cboBioGeoRegion.Value)
        End Get
    End Property
    ''' <summary>
    ''' Returns 0 when the combo has no numeric state; BeforeNext rejects 0 before it builds the
    ''' file name.
    ''' </summary>
    Public ReadOnly Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Get
            If IsNumber(cboBundesland.Bundesland) = False Then Return 0

            Return CInt(cboBundesland.Bundesland)
        End Get
    End Property
    Private ReadOnly Property OnlyBundesmonitoring As Boolean
        Get
            Return chkBundesmonitoring.Checked
        End Get
    End Property
    Private ReadOnly Property OnlyUsedUGs As Boolean
        Get
            Return chkOnlyUsedUGs.Checked
        End Get
    End Property
    Public ReadOnly Property Personenkennzeichen As String
        Get
            Return txtPersonenkennzeichen.Value
        End Get
    End Property
    ''' <summary>
    ''' Builds a new collection on every access from the Tag of each checked list item, which
    ''' RefreshUGs sets to the normalised location GUID. The result therefore reflects the
    ''' checkboxes at the moment it is read.
    ''' </summary>
    Public ReadOnly Property UGs As clsGUIDCollection
        Get
            Dim objList As New clsGUIDCollection(_App)

            For Each objItem As ComponentFactory.Krypton.Toolkit.KryptonListItem In lstUGs.CheckedItems
                objList.Add(CStr(objItem.Tag))
            Next

            Return objList
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' The application object must be stored before InitForm runs, and InitializeComponent must
    ''' come first so that the controls InitForm configures exist.
    ''' </summary>
    Public Sub New(ByVal Application As clsApplication)
        MyBase.New()

        InitializeComponent()

        _App = Application

        InitForm()
    End Sub

#End Region

    ''' <summary>
    ''' Rebuilds the type-dependent parts of the form and reloads that type's saved inputs; the year
    ''' combo must be filled before its saved value is assigned, or the assignment would find no
    ''' matching item.
    ''' </summary>
    Public Sub RefreshDesign()
        ' Only the selector that matches the current export type is visible; the other keeps its
        ' value but is ignored by the properties that are read for this type.
        txtLRT.Visible = ExportType = eType.LRT
        txtArt.Visible = ExportType = eType.Arten

        'Berichtszeitraum
        cboJahr.Clear()
        cboJahr.IsSorted = True
        Dim intStartJahr, intEndJahr, intAktPeriod, intAktJahr As Integer

        'cboJahr zurücksetzen und füllen
        intAktJahr = 0
        ' Periods are listed from number 3 up to the period that contains the current year, so the
        ' combo gains a new entry once the current year moves into the next period.
        intAktPeriod = _App.NetObjects.Functions.GetFFHDataPeriodNumber(Now.Year)
        For i As Integer = 3 To intAktPeriod
            intStartJahr = _App.NetObjects.Functions.GetFFHDataPeriodStartJahrByPeriod(i)
            intEndJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(i)

            ' The item value is the period's end year, and the text shows both bounds plus one
            ' year; for example, start 2012 and end 2017 appear as "2013 bis 2018" with value
            ' 2017.
            cboJahr.AddItem(intEndJahr, CStr(intStartJahr + 1) & " bis " & CStr(intEndJahr + 1))

            ' Remembers the end year of the period that contains today's date as the default
            ' selection; if no listed period covers the current year, the default stays 0.
            If intStartJahr <= Now.Year AndAlso intEndJahr >= Now.Year Then intAktJahr = intEndJahr
        Next

        'ExportTypen
        Select Case ExportType
            Case eType.Arten
                ' Each setting has an Arten or LRT suffix, or a separate ID key, so the two export
                ' types keep independent last-used values. The defaults apply on first use.
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameArten", "")
                txtGrundAbweichung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GrundAbweichungArten", "")

                ' The stored ID goes through CheckCombo, which loads the species table into the
                ' selector before it selects the entry; a stored "0" leaves no species chosen.
                CheckCombo(txtArt, CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Art", "0")))

                ' Without a saved year, the period that contains the current year becomes the
                ' default.
                cboJahr.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CStr(intAktJahr)))

                txtPersonenkennzeichen.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenArten", "")

                cboBioGeoRegion.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BioGeoRegionArten", CInt(clsEnums.eBioGeogrRegion.Nicht_Erkannt)))

                ' The checkboxes are stored as "1"/"0" strings, which CBool parses back; the
                ' default "1" means both filters start switched on.
                chkBundesmonitoring.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", "1"))
                chkOnlyUsedUGs.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyUsedUGsArten", "1"))
                cboBundesland.Bundesland = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandArten", "0"))
            ' Mirrors the Arten branch with LRT-suffixed keys and the habitat-type selector.
            Case eType.LRT
                txtFileName.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameLRT", "")
                txtGrundAbweichung.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "GrundAbweichungLRT", "")

                CheckCombo(txtLRT, CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_LRT", "0")))
                cboJahr.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(intAktJahr)))
                txtPersonenkennzeichen.Value = _App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenLRT", "")

                cboBioGeoRegion.Value = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BioGeoRegionLRT", CInt(clsEnums.eBioGeogrRegion.Nicht_Erkannt)))

                chkBundesmonitoring.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", "1"))
                chkOnlyUsedUGs.Checked = CBool(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyUsedUGsLRT", "1"))
                cboBundesland.Bundesland = CInt(_App.NetObjects.Registry.Get34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandLRT", "0"))
        End Select
    End Sub

#Region "Sonstige Ereignisse"

    ''' <summary>
    ''' Closing with Cancel skips the Finish handler, so no settings are saved.
    ''' </summary>
    Private Sub WizardControl_Cancel(sender As Object, e As System.EventArgs) Handles WizardControl.Cancel
        DialogResult = DialogResult.Cancel
        Close()

    End Sub

    ''' <summary>
    ''' Saves the inputs under exactly the key names that RefreshDesign reads for the same type; a
    ''' renamed key here would stop that value from being restored. The dialog then closes with OK.
    ''' </summary>
    Private Sub WizardControlPage3_FinishClick(sender As Object, e As System.EventArgs) Handles WizardControl.Finish
        Select Case ExportType
            Case eType.Arten
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameArten", txtFileName.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GrundAbweichungArten", txtGrundAbweichung.Value)

                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_Art", txtArt.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrArten", CStr(CInt(cboJahr.Value)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BioGeoRegionArten", CStr(CInt(cboBioGeoRegion.Value)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenArten", txtPersonenkennzeichen.Value)
                ' Booleans are written as "1"/"0" so that the CBool conversion in RefreshDesign
                ' reads them back correctly.
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringArten", CStr(IIf(OnlyBundesmonitoring = True, "1", "0")))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyUsedUGsArten", CStr(IIf(OnlyUsedUGs = True, "1", "0")))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandArten", CStr(CInt(cboBundesland.Bundesland)))
            Case eType.LRT
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "FileNameLRT", txtFileName.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "GrundAbweichungLRT", txtGrundAbweichung.Value)

                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "ID_LRT", txtLRT.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "JahrLRT", CStr(CInt(cboJahr.Value)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BioGeoRegionLRT", CStr(CInt(cboBioGeoRegion.Value)))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "PersonenkennzeichenLRT", txtPersonenkennzeichen.Value)
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyBundesmonitoringLRT", CStr(IIf(OnlyBundesmonitoring = True, "1", "0")))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "OnlyUsedUGsLRT", CStr(IIf(OnlyUsedUGs = True, "1", "0")))
                _App.NetObjects.Registry.Save34uFormSetting(_App.Version.AppTitle, cRegistryName, "BundeslandLRT", CStr(CInt(cboBundesland.Bundesland)))
        End Select

        ' OK tells the caller that the properties (Filename, IDs, Jahr, BioReg, Bundesland, UGs)
        ' hold validated values.
        DialogResult = DialogResult.OK
        Close()
    End Sub

#End Region

#Region "Private Sub/Functions"

    ''' <summary>
    ''' Sets the German captions for the wizard buttons and pages and fills the combos that do not
    ''' depend on the export type.
    ''' </summary>
    Private Sub InitForm()
        _IsLoading = True

        With WizardControl
            .CancelButton.Text = "&Abbrechen"
            .FinishButton.Text = "&Fertigstellen"
            .NextButton.Text = "&Weiter"
            .BackButton.Text = "&Zurück"
        End With

        With Page_Auswahl
            .Description = "Wählen Sie die zu exportierenden Datenbestände aus."
            .Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        End With

        With Page_Untersuchungsgebiete
            .Description = "Legen Sie hier fest, für welche Untersuchungsgebiete Daten exportiert werden sollen."
            .Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        End With

        With Page_FileName
            .Description = "Legen Sie den Speicherort für die Ausgabedatei fest."
            .Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        End With

        With Page_Begründung
            .Description = "Geben Sie den Grund an," & vbNewLine & "warum nicht so viele Stichprobenfächen angegeben wurden wie vereinbart."
            .Title = "Export Bewertungsdaten FFH-Monitoring (BfN)"
        End With

        'Comboboxen füllen
        With cboBioGeoRegion
            .Clear()
            .IsSorted = True
            ' The Nicht_Erkannt entry acts as an explicit "no choice" item; BioReg, RefreshUGs and
            ' BeforeNext all treat it as missing.
            .AddItem(CInt(clsEnums.eBioGeogrRegion.Nicht_Erkannt), "- keine Auswahl -")
            .AddItem(CInt(clsEnums.eBioGeogrRegion.Alpin), "Alpin")
            .AddItem(CInt(clsEnums.eBioGeogrRegion.Atlantisch), "Atlantisch")
            .AddItem(CInt(clsEnums.eBioGeogrRegion.Kontinental), "Kontinental")
        End With

        'Bundesland
        With cboBundesland
            ' These flags decide which entries the state combo offers; its selection later becomes
            ' the state code in the proposed file name, and the AWZone case has its own code
            ' there.
            .IncludeNoItem = True
            .IncludeAWZ = True
            .IncludeDL = False
        End With

        txtArt.LabelWidth = 180
        txtLRT.LabelWidth = 180

        _IsLoading = False
    End Sub

    ''' <summary>
    ''' Fills the study-area checklist and reports whether the export can continue. It returns False
    ''' without querying when the year, region or species/habitat ID is missing, or when the first
    ''' query (location type 12) finds no rows. It then runs a second query for location type 44
    ''' whose rows are only appended. Rows are kept only if their derived biogeographic region
    ''' equals the chosen one, so it can return True with an empty list.
    ''' </summary>
    Private Function RefreshUGs() As Boolean
        Dim strSQL As New Text.StringBuilder
        Dim dataSet As DataSet
        Dim strID_Ort_FFH_BFN As String
        Dim enuBioReg As clsEnums.eBioGeogrRegion
        Dim objItemLabel As ComponentFactory.Krypton.Toolkit.KryptonListItem
        Dim colIDs As New List(Of String)

        If Jahr = 0 Then Return False
        If BioReg = clsEnums.eBioGeogrRegion.Nicht_Erkannt Then Return False

        ' The list is cleared before the ID check, so a missing species or habitat type leaves the
        ' list empty as well as returning False.
        lstUGs.Items.Clear()

        Select Case ExportType
            Case eType.LRT
                If ID_LRT = 0 Then Return False

                'SQL generieren
                strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
                ' The LEFT JOIN combined with "NOT ... IS NULL" in the WHERE clause acts as an
                ' inner filter: only locations that carry location type 12 remain.
                strSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
                ' The detail join with ID_Zusatzinfo=42 only serves the optional ID_Referenz
                ' filter below. Without that filter, locations lacking this detail still appear,
                ' and several matching detail rows repeat a location; the colIDs check removes
                ' such repeats.
                strSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
                strSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_LRT_FFH_BfN=" & CStr(ID_LRT) & " AND ")
                ' The helper supplies the name of the period flag column for the chosen year; only
                ' locations flagged for that reporting period are selected.
                strSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 ")

                If OnlyBundesmonitoring Then strSQL.Append("AND tblGeometrieDetails.ID_Referenz=1 ")

                ' Restricts the result to locations that either have an evaluation in the
                ' evaluation table within the chosen period's years or carry detail 87 with value
                ' '1'.
                If OnlyUsedUGs Then
                    strSQL.Append("AND (")
                    ' The year range runs from the start year of the period that contains Jahr to
                    ' that period's end year, both inclusive through BETWEEN.
                    strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung WHERE ID_LRT=" & CStr(ID_LRT) & " AND Jahr BETWEEN " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)) & " AND " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr))) & ") OR ")

                    ' Only the comparison of Wert differs between database systems: SQL Server and
                    ' PostgreSQL cast it to a text type before comparing it with '1', while the
                    ' others compare it directly.
                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eSQLServer
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
                        Case Enums.eDBMS.ePostGreSQL
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
                        Case Else
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
                    End Select

                    strSQL.Append(")")

                End If

            ' Species branch: the same query as the habitat branch, but it filters on
            ' ID_Art_FFH_BfN and checks usage in tblFFHBewertung.
            Case Else
                If ID_Art = 0 Then Return False

                'SQL generieren
                strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
                strSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
                strSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
                strSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_Art_FFH_BfN=" & CStr(ID_Art) & " AND ")
                strSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 ")

                If OnlyBundesmonitoring Then strSQL.Append("AND tblGeometrieDetails.ID_Referenz=1 ")

                If OnlyUsedUGs Then
                    strSQL.Append("AND (")
                    strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE ID_Art=" & CStr(ID_Art) & " AND Jahr BETWEEN " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)) & " AND " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr))) & ") OR ")

                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eSQLServer
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
                        Case Enums.eDBMS.ePostGreSQL
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
                        Case Else
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
                    End Select

                    strSQL.Append(")")

                End If
        End Select

        dataSet = _App.Database.GetDataset(strSQL.ToString)

        ' An empty first result ends the function here, so the location-type-44 query below is not
        ' run at all.
        If dataSet.Tables(0).Rows.Count = 0 Then
            Return False
        Else
            For Each dataRow As DataRow In dataSet.Tables(0).Rows
                ' colIDs holds the normalised GUIDs added so far across both queries, so a
                ' location returned several times appears in the list only once.
                If colIDs.Contains(FormatGUID_Std(NZ(dataRow("GUID_Ort"), "").ToString)) Then Continue For

                enuBioReg = 0
                ' The region is taken from the BfN location ID first; only when that yields
                ' Nicht_Erkannt is it derived from the WGS84 coordinates.
                strID_Ort_FFH_BFN = _App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(NZ(dataRow("ID_Ort_FFH_BFN"), "")))

                'Biogeografische Region ermitteln
                enuBioReg = _App.NetObjects.Functions.GetFFHBioReg(strID_Ort_FFH_BFN)

                'Wenn enuBioReg=KeineAngabe, dann Wert ermitteln
                If enuBioReg = clsEnums.eBioGeogrRegion.Nicht_Erkannt Then enuBioReg = _App.NetObjects.Functions.GetFFHBioReg(CDbl(dataRow("xWGS84")), CDbl(dataRow("yWGS84")))

                ' Locations in any other biogeographic region are dropped, and their GUIDs are not
                ' recorded, so a later row for the same location is evaluated again.
                If enuBioReg = BioReg Then
                    objItemLabel = New ComponentFactory.Krypton.Toolkit.KryptonListItem(CStr(NZ(dataRow("Ortsbezeichnung"), "")))
                    ' The long text shows the formatted BfN location ID next to the location name.
                    objItemLabel.LongText = _App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(NZ(dataRow("ID_Ort_FFH_BFN"), "")))
                    ' The Tag carries the normalised GUID that the UGs property reads back for the
                    ' export.
                    objItemLabel.Tag = FormatGUID_Std(NZ(dataRow("GUID_Ort"), "").ToString)

                    lstUGs.Items.Add(objItemLabel)

                    colIDs.Add(FormatGUID_Std(NZ(dataRow("GUID_Ort"), "").ToString))
                End If
            Next
        End If

        ' Second pass: the same query shape with location type 44; its results are added to the
        ' list already built.
        strSQL.Clear()

        Select Case ExportType
            Case eType.LRT
                ' This ID check can no longer fail here, because the first pass already returned
                ' on a missing ID.
                If ID_LRT = 0 Then Return False

                'SQL generieren
                strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
                strSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=44 ")
                strSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
                strSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_LRT_FFH_BfN=" & CStr(ID_LRT) & " AND ")
                strSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 ")

                If OnlyBundesmonitoring Then strSQL.Append("AND tblGeometrieDetails.ID_Referenz=1 ")

                If OnlyUsedUGs Then
                    strSQL.Append("AND (")
                    strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHLRTBewertung WHERE ID_LRT=" & CStr(ID_LRT) & " AND Jahr BETWEEN " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)) & " AND " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr))) & ") OR ")

                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eSQLServer
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
                        Case Enums.eDBMS.ePostGreSQL
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
                        Case Else
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
                    End Select

                    strSQL.Append(")")

                End If

            Case Else
                If ID_Art = 0 Then Return False

                'SQL generieren
                strSQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, xWGS84 AS xWGS84, yWGS84 AS yWGS84, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, Ortsbezeichnung AS Ortsbezeichnung FROM tblGeometrie ")
                strSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=44 ")
                strSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
                strSQL.Append("WHERE tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_Art_FFH_BfN=" & CStr(ID_Art) & " AND ")
                strSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 ")

                If OnlyBundesmonitoring Then strSQL.Append("AND tblGeometrieDetails.ID_Referenz=1 ")

                If OnlyUsedUGs Then
                    strSQL.Append("AND (")
                    strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblFFHBewertung WHERE ID_Art=" & CStr(ID_Art) & " AND Jahr BETWEEN " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)) & " AND " & CStr(_App.NetObjects.Functions.GetFFHDataPeriodEndJahrByPeriod(_App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr))) & ") OR ")

                    Select Case _App.Database.DBMS
                        Case Enums.eDBMS.eSQLServer
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
                        Case Enums.eDBMS.ePostGreSQL
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
                        Case Else
                            strSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
                    End Select

                    strSQL.Append(")")

                End If
        End Select

        dataSet = _App.Database.GetDataset(strSQL.ToString)

        ' Unlike the first pass, an empty second result is accepted and the list keeps the rows
        ' from the first pass.
        If dataSet.Tables(0).Rows.Count > 0 Then
            For Each dataRow As DataRow In dataSet.Tables(0).Rows
                If colIDs.Contains(FormatGUID_Std(NZ(dataRow("GUID_Ort"), "").ToString)) Then Continue For

                enuBioReg = 0
                strID_Ort_FFH_BFN = _App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(NZ(dataRow("ID_Ort_FFH_BFN"), "")))

                'Biogeografische Region ermitteln
                enuBioReg = _App.NetObjects.Functions.GetFFHBioReg(strID_Ort_FFH_BFN)

                'Wenn enuBioReg=KeineAngabe, dann Wert ermitteln
                If enuBioReg = clsEnums.eBioGeogrRegion.Nicht_Erkannt Then enuBioReg = _App.NetObjects.Functions.GetFFHBioReg(CDbl(dataRow("xWGS84")), CDbl(dataRow("yWGS84")))

                If enuBioReg = BioReg Then
                    objItemLabel = New ComponentFactory.Krypton.Toolkit.KryptonListItem(CStr(NZ(dataRow("Ortsbezeichnung"), "")))
                    objItemLabel.LongText = _App.NetObjects.Functions.GetFFHIDOrtBfN(CStr(NZ(dataRow("ID_Ort_FFH_BFN"), "")))
                    objItemLabel.Tag = FormatGUID_Std(NZ(dataRow("GUID_Ort"), "").ToString)

                    lstUGs.Items.Add(objItemLabel)

                    colIDs.Add(FormatGUID_Std(NZ(dataRow("GUID_Ort"), "").ToString))
                End If
            Next
        End If

        ' All found areas start checked, so the user only removes the ones not to export; each new
        ' call to this function restores all checkmarks.
        lstUGs.Sorted = True
        For i As Integer = 0 To lstUGs.Items.Count - 1
            lstUGs.SetItemChecked(i, True)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Prepares a FilterTextBox selector (species or habitat type) and selects sValue in it. The
    ''' data table is loaded only when the control has none or the shared dataset cache no longer
    ''' holds it; otherwise the existing table is reused after ClearValues. A blank sValue becomes
    ''' "0".
    ''' </summary>
    Private Sub CheckCombo(ByVal Control As Object, ByVal sValue As String)
        Dim colVisibleColumns As New List(Of String)
        Dim strDisplayMember As String = ""

        If Control Is txtArt Then
            strDisplayMember = "Art_User_Display"

            If sValue.Trim = "" Then sValue = "0"

            ' A missing table or an invalidated cache both force a fresh load from the shared
            ' combo datasets.
            If txtArt.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHArten) = False Then
                colVisibleColumns.Clear()
                colVisibleColumns.Add(strDisplayMember)

                With txtArt
                    .Type = FilterTextBox.eType.DropDownList

                    ' The drop-down is attached to this form's parent form.
                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHArten, True, 0), strDisplayMember, CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHArten)), colVisibleColumns)

                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                colVisibleColumns.Clear()
                colVisibleColumns.Add(strDisplayMember)

                ' When the table is reused, the visible columns are still reset so the list shows
                ' only the display column.
                txtArt.VisibleColumns = colVisibleColumns

                _App.NetObjects.ComboBoxDatasets.ClearValues(txtArt.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHArten)
            End If

            ' The species selector always shows the fixed column Art_User_Display; the habitat
            ' selector below uses the dataset's configured display member.
            If txtArt.DisplayMember <> strDisplayMember Then txtArt.DisplayMember = strDisplayMember

            With txtArt
                ' Any pending refresh runs before Value is assigned, so the value is matched
                ' against the current data.
                If .MustRefresh Then .Refresh()

                .Value = sValue
            End With
        End If

        ' Same procedure for the habitat-type selector, except that the visible and display
        ' columns come from the dataset configuration.
        If Control Is txtLRT Then
            If sValue.Trim = "" Then sValue = "0"

            If txtLRT.DataTable Is Nothing OrElse _App.NetObjects.ComboBoxDatasets.InCache(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT) = False Then
                colVisibleColumns.Clear()
                colVisibleColumns.Add(CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)))

                With txtLRT
                    .Type = FilterTextBox.eType.DropDownList

                    .OwnerForm = ParentForm
                    .AddDataTable(_App.NetObjects.ComboBoxDatasets.StdDataTable(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT, True, 0), CStr(_App.NetObjects.ComboBoxDatasets.DisplayMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), CStr(_App.NetObjects.ComboBoxDatasets.ValueMember(clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)), colVisibleColumns)

                    .IsShowAllIfOnlyOneLeft = True
                End With
            Else
                _App.NetObjects.ComboBoxDatasets.ClearValues(txtLRT.DataTable, clsComboBoxDatasets.eComboDatasetTyp.FFHLRT)
            End If

            With txtLRT
                If .MustRefresh Then .Refresh()
                .Value = sValue
            End With
        End If
    End Sub

    ''' <summary>
    ''' Opens a save dialog limited to XML files and starts it in the folder of the current file
    ''' name; a cancelled dialog or empty result leaves the field unchanged.
    ''' </summary>
    Private Sub txtFileName_ButtonClick() Handles txtFileName.ButtonClick
        Dim dlgSaveFileDialog As SaveFileDialog = New SaveFileDialog
        Dim objFileInfo As System.IO.FileInfo
        Dim strFileName As String

        With dlgSaveFileDialog
            .Filter = "FFH-Monitoring-Export-Dateien|" & "*.xml"
            .FilterIndex = 1

            strFileName = txtFileName.Value

            ' Only the folder part of an existing entry is used as the start directory; with an
            ' empty field, the start directory stays empty.
            If strFileName <> "" Then
                objFileInfo = New System.IO.FileInfo(strFileName)
                strFileName = objFileInfo.DirectoryName
            End If

            .InitialDirectory = strFileName
            .Title = "FFH-Monitoring-Export"

            .CheckPathExists = True
            .RestoreDirectory = True

            .DefaultExt = "*.xml"

            If .ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

            strFileName = .FileName

            If strFileName = "" Then Exit Sub
        End With

        txtFileName.Value = strFileName
    End Sub

    ''' <summary>
    ''' Validates the page the user is leaving; setting e.Cancel keeps the wizard on that page, and
    ''' the first failing check shows its message and stops.
    ''' </summary>
    Private Sub WizardControl_BeforeNext(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles WizardControl.BeforeNext
        Dim strPage As String = WizardControl.SelectedPage.Name
        Dim strBundesland As String
        Dim strDirectory As String
        Dim objStringBuilder As New Text.StringBuilder

        If strPage = Page_Auswahl.Name Then

            ' The checks on the selection page run in a fixed order: period, state, region, then
            ' species or habitat type.
            If Jahr = 0 Then
                MsgBox("Bitte wählen Sie einen Berichtszeitraum für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub
            End If

            If Bundesland = 0 Then
                MsgBox("Bitte wählen Sie ein Bundesland für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub
            End If

            If BioReg = clsEnums.eBioGeogrRegion.Nicht_Erkannt Then
                MsgBox("Bitte wählen Sie eine Biogeographische Region für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub
            End If

            Select Case ExportType
                Case eType.LRT
                    If ID_LRT = 0 Then
                        MsgBox("Bitte wählen Sie einen LRT-Typ für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                        e.Cancel = True
                        Exit Sub
                    End If

                Case Else
                    If ID_Art = 0 Then
                        MsgBox("Bitte wählen Sie eine Art für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                        e.Cancel = True
                        Exit Sub
                    End If
            End Select

            'Untersuchungsgebiete
            If RefreshUGs() = False Then
                MsgBox("Es sind keine Untersuchungsgebiete für den Export vorhanden.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub
            End If

            'DateiName ermitteln & vorbeleguing
            objStringBuilder.Clear()

            ' The proposed name has the form yyyy-MM-dd_<state>_<region>_<code>_<Jahr>.xml; for
            ' example, Bayern, Kontinental and period end year 2017 give
            ' "<date>_BY_KON_<code>_2017.xml".
            objStringBuilder.Append(Now.ToString("yyyy-MM-dd") & "_")

            Select Case Bundesland
                Case Is = Enums.eBundeslaender.Baden_Wuerttemberg
                    strBundesland = "BW"
                Case Is = Enums.eBundeslaender.Bayern
                    strBundesland = "BY"
                Case Is = Enums.eBundeslaender.Berlin
                    strBundesland = "BE"
                Case Is = Enums.eBundeslaender.Brandenburg
                    strBundesland = "BB"
                Case Is = Enums.eBundeslaender.Bremen
                    strBundesland = "HB"
                Case Is = Enums.eBundeslaender.Hessen
                    strBundesland = "HE"
                Case Is = Enums.eBundeslaender.Hamburg
                    strBundesland = "HH"
                Case Is = Enums.eBundeslaender.Mecklenburg_Vorpommern
                    strBundesland = "MV"
                Case Is = Enums.eBundeslaender.Niedersachsen
                    strBundesland = "NI"
                Case Is = Enums.eBundeslaender.Nordrhein_Westfalen
                    strBundesland = "NW"
                Case Is = Enums.eBundeslaender.Rheinland_Pfalz
                    strBundesland = "RP"
                Case Is = Enums.eBundeslaender.Schleswig_Holstein
                    strBundesland = "SH"
                Case Is = Enums.eBundeslaender.Saarland
                    strBundesland = "SL"
                Case Is = Enums.eBundeslaender.Sachsen
                    strBundesland = "SN"
                Case Is = Enums.eBundeslaender.Sachsen_Anhalt
                    strBundesland = "ST"
                Case Is = Enums.eBundeslaender.Thüringen
                    strBundesland = "TH"
                Case Is = Enums.eBundeslaender.AWZone
                    strBundesland = "AW"
                ' States without a mapping get "TEMP" as their code.
                Case Else
                    strBundesland = "TEMP"
            End Select

            objStringBuilder.Append(strBundesland & "_")

            ' There is no case for Nicht_Erkannt because the region check above already stops the
            ' wizard in that case.
            Select Case BioReg
                Case clsEnums.eBioGeogrRegion.Alpin
                    objStringBuilder.Append("ALP_")
                Case clsEnums.eBioGeogrRegion.Atlantisch
                    objStringBuilder.Append("ATL_")
                Case clsEnums.eBioGeogrRegion.Kontinental
                    objStringBuilder.Append("KON_")
            End Select

            Select Case ExportType
                Case eType.LRT
                    objStringBuilder.Append(_App.NetObjects.Functions.GetFFHBFNLRTCode(_App, ID_LRT) & "_")
                    objStringBuilder.Append(Jahr)
                Case Else
                    objStringBuilder.Append(_App.NetObjects.Functions.GetFFHBFNArtCode(_App, ID_Art) & "_")
                    objStringBuilder.Append(Jahr)
            End Select
            objStringBuilder.Append(".xml")

            ' The desktop is used when no file name exists yet; otherwise the folder of the old
            ' name is kept and only the file part is replaced with the newly built name.
            If txtFileName.Value = "" Then
                strDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Desktop)
            Else
                ' GetDirectoryName returns Nothing for a root path, so the If falls back to the
                ' root itself.
                strDirectory = If(System.IO.Path.GetDirectoryName(txtFileName.Value), System.IO.Path.GetPathRoot(txtFileName.Value))
            End If

            ' A backslash is added only when the folder lacks one, so "C:\" does not become
            ' "C:\\".
            If strDirectory <> "" AndAlso strDirectory.EndsWith("\") = False Then strDirectory = strDirectory & "\"
            strDirectory = strDirectory & objStringBuilder.ToString

            txtFileName.Value = strDirectory

        ElseIf strPage = Page_Untersuchungsgebiete.Name Then
            ' The study-area page requires at least one checked entry.
            If UGs.Count = 0 Then
                MsgBox("Bitte wählen Sie die Untersuchungsgebiete für den Export aus.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub
            End If
        ElseIf strPage = Page_FileName.Name Then

            ' A bare file name without a folder is rejected too: GetDirectoryName then returns an
            ' empty string, and Directory.Exists reports False for it.
            If txtFileName.Value.Trim = "" Then
                MsgBox("Bitte geben Sie einen Dateinamen an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub

            ElseIf System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(txtFileName.Value)) = False Then
                MsgBox("Bitte geben Sie einen gültigen Dateinamen (einschließlich Pfadangabe) an.", MsgBoxStyle.Exclamation, _App.Version.AppTitle)
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' After the form is shown, the description label width is fitted to the header panel, with a
    ''' larger margin when an image is present; LogicalToDeviceUnits scales the margins to the
    ''' display DPI.
    ''' </summary>
    Private Sub frmAssiExportFFH_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If PictureBox.Image Is Nothing Then
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(30), LogicalToDeviceUnits(35))
        Else
            lblDescription.Size = New Size(GradientPanel.Width - LogicalToDeviceUnits(97), LogicalToDeviceUnits(35))
        End If
    End Sub

End Class
