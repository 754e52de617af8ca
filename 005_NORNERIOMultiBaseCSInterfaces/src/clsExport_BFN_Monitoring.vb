' Exports nature-monitoring assessments from the application database into an XML file under an
' Arten_DB root element, with progress display, cancellation and a side log of skipped records.
' The caller builds the class with the application, sets FileName, Properties and optionally EPSG
' and ShowProgress, then calls StartExport and, if it returns True, DoExport. StartExport opens
' the writer, writes the root and counts the work, and StopExport closes the root and the file.
' DoExport writes one address block and then, through AddFlaechen, AddFlaeche and AddBewertungen,
' one area element per place and species with nested yearly data. _WorkState is shared with the
' progress form's cancel handler, which the row loop polls.
Imports System.Text
Imports NORNERIO.Standard
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports System.Xml
Imports System.IO
Imports NORNERIO.MultiBaseCS.Interfaces.mdlEnums
Imports NORNERIO.MultiBaseCS.Interfaces.mdlWorkProperties
Imports Microsoft.VisualBasic.FileIO
Imports NORNERIO.Standard.Components.Forms

Friend Class clsExport_BFN_Monitoring
    Public Event WorkDone()
    Public Event WorkCanceled()

    Private WithEvents _Progress As frmProgress

    Private _XMLobj As XmlTextWriter = Nothing

    Private _FileName As String = ""
    ''' <summary>
    ''' Coordinates are read in WGS84 (EPSG 4326); any other value here makes AddFlaeche project
    ''' each point into that system.
    ''' </summary>
    Private _EPSG As Integer = 4326
    Private _Properties As clsExport_XML_BFN_Monitoring_Properties = Nothing
    Private _App As clsApplication = Nothing
    Private _Flaechen As New List(Of String)
    Private _HasErrors As Boolean = False
    ''' <summary>
    ''' Acts as a gate: StartExport runs only in NoWork, DoExport sets InProgress, and the cancel
    ''' handler sets CancelQuestioned for the row loop to notice.
    ''' </summary>
    Private _WorkState As eExportState = eExportState.NoWork
    Private _NumToWork As Integer = 0
    Private _NumWorkDone As Integer = 0
    Private _ShowProgress As Boolean = True

    Public ReadOnly Property HasErrors As Boolean
        Get
            Return _HasErrors
        End Get
    End Property

    Public Property ShowProgress As Boolean
        Get
            Return _ShowProgress
        End Get
        Set(value As Boolean)
            _ShowProgress = value
        End Set
    End Property

    Public Property EPSG As Integer
        Get
            Return _EPSG
        End Get
        Set(value As Integer)
            _EPSG = value
        End Set
    End Property

    Public Property FileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            ' Trimmed because the same path also yields the log file path in LogToFile and
            ' DoExport.
            _FileName = value.Trim
        End Set
    End Property

    Public ReadOnly Property Application As clsApplication
        Get
            Return _App
        End Get
    End Property

    Public Property Properties As clsExport_XML_BFN_Monitoring_Properties
        Get
            Return _Properties
        End Get
        Set(value As clsExport_XML_BFN_Monitoring_Properties)
            _Properties = value
        End Set
    End Property

    Public Property WorkState() As eExportState
        Get
            Return _WorkState
        End Get
        Set(ByVal value As mdlEnums.eExportState)
            _WorkState = value
        End Set
    End Property

    Public ReadOnly Property NumToWork As Integer
        Get
            Return _NumToWork
        End Get
    End Property

    Public ReadOnly Property NumWorkDone As Integer
        Get
            Return _NumWorkDone
        End Get
    End Property

    Public Sub New(ByVal Application As clsApplication)
        _App = Application
    End Sub

    Private Sub LogToFile(LogText As String)
        ' The log sits next to the export, e.g. C:\out\data.xml gives C:\out\data_Log.txt; entries
        ' are appended, so DoExport deletes the old file first.
        Dim LogFilePfadAusgabe As String = Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_Log.txt"
        clsGlobalFunctions.LogTextToFile(LogText, LogFilePfadAusgabe, True)
    End Sub

    Public Function StartExport() As Boolean
        ' Refuses to start while an export is running or a cancel is pending, so one writer cannot
        ' be opened over another.
        If _WorkState <> eExportState.NoWork Then Return False

        _XMLobj = New XmlTextWriter(_FileName, System.Text.Encoding.GetEncoding("UTF-8"))

        With _XMLobj
            .Formatting = Formatting.Indented
            .Indentation = 4

            .WriteStartDocument()

            .WriteStartElement("Arten_DB")
            .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            .WriteAttributeString("xsi:noNamespaceSchemaLocation", "Art-DB-Schema.xsd")
        End With

        ' The count uses the same query as AddFlaechen, so the progress maximum equals the number
        ' of candidate rows; rows that AddFlaechen skips do not advance the bar.
        _NumToWork = GetNumToWork()
        _NumWorkDone = 0

        ' With nothing to export, StopExport still closes the root element, leaving a file that
        ' holds only an empty Arten_DB element.
        If _NumToWork = 0 Then
            MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            StopExport()
            Return False
        End If

        If _ShowProgress Then
            _Progress = New frmProgress(False)

            With _Progress
                .AllowCancel = True
                .Title = _App.Version.AppTitle
                .MinValue = 0
                .MaxValue = NumToWork
                .Value = 0
                .Increment = 1
                .InfoText = "BFN-Monitoring Daten werden exportiert... Bitte warten..."
                .Show(Application.System.MainWindow)
                .Refresh()
            End With

            ' Lets the new form paint before DoExport starts its blocking loop.
            System.Windows.Forms.Application.DoEvents()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Closes the one open element, which after a finished run is the Arten_DB root; with
    ''' DeleteFile set, as on cancel, the partial file is removed.
    ''' </summary>
    Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean
        If _XMLobj Is Nothing Then Return False

        ' XML abschliessen
        _XMLobj.WriteEndElement()

        ' Formatierung und Datei schliessen
        _XMLobj.Close()

        If DeleteFile Then
            If File.Exists(_FileName) Then
                File.Delete(_FileName)
                If File.Exists(_FileName) Then
                    ' Second delete attempt through the VB file-system helper if the file is still
                    ' present after File.Delete.
                    FileSystem.DeleteFile(_FileName)
                End If
            End If
        End If

        _Progress?.CloseProgress()
        _Progress = Nothing

        Return True
    End Function

    Private Function GetSQLBasis() As String
        Dim strSQL As New System.Text.StringBuilder
        Dim strValues As New System.Text.StringBuilder
        ' The six years from this start year form the reporting window; if the start year is 2013,
        ' the IN list below is 2013,2014,2015,2016,2017,2018.
        Dim FFHStartJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Properties.Year)

        ' These KBS groups are excluded from the candidate search, so a place qualifies only
        ' through its other mapped criteria; AddFlaeche later queries three of these groups on
        ' purpose.
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.FFHTechnischeAspekte) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.UserKBSLokal) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.FFHKartierung) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.FFHReproduktion) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.FFHNahrungsverfuegbarkeit) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Habitatnachweis))

        strSQL.Append("SELECT DISTINCT tblFFHBewertung.GUID_Ort AS GUID_Ort, tblFFHBewertung.ID_Art AS ID_Art ")
        strSQL.Append("FROM tblFFHBewertung ")
        strSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
        strSQL.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        strSQL.Append("WHERE ")

        strSQL.Append("tblFFHBewertung.Jahr IN (" & FFHStartJahr & "," & FFHStartJahr + 1 & "," & FFHStartJahr + 2 & "," & FFHStartJahr + 3 & "," & FFHStartJahr + 4 & "," & FFHStartJahr + 5 & ") ")
        ' Only rows with Flag_Zeitraum exactly 0 count here, while the per-place queries also
        ' accept NULL.
        strSQL.Append("AND Flag_Zeitraum = 0 AND tblFFHKBS.ID_Mapping > 0 ")
        strSQL.Append("AND NOT tblFFHKBS.ID_KBS IN (" & strValues.ToString & ") ")

        strSQL.Append("AND tblFFHKBS.ID_Projekt=1 ")

        ' A row counts if either the normal or the expert rating is a positive value.
        strSQL.Append("AND ((tblFFHBewertung.Bewertung > 0 AND NOT tblFFHBewertung.Bewertung IS NULL) OR (tblFFHBewertung.Bewertung_Gutachterlich > 0 AND NOT tblFFHBewertung.Bewertung_Gutachterlich IS NULL)) ")

        ' The species filter is inserted into the SQL as it stands, so it must already be a valid
        ' comma-separated ID list.
        If _Properties.ID_Art_IN_SQL.Trim <> "" Then
            strSQL.Append(" AND tblFFHBewertung.ID_Art IN (" & _Properties.ID_Art_IN_SQL.Trim & ") ")
        End If

        ' The flag column name depends on the period, and both 1 and -1 mark a place as part of
        ' it.
        strSQL.Append("AND tblGeometrie." & _App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(FFHStartJahr) & " IN (1,-1) ")

        strSQL.Append("AND tblGeometrie.ID_Ort_FFH_BfN <> '' ")
        ' The IS NULL test is added only for non-Access databases; on Access the <> '' comparison
        ' alone filters the ID.
        If _App.Database.DBMS <> eDBMS.eAccess Then
            strSQL.Append("AND NOT tblGeometrie.ID_Ort_FFH_BfN IS NULL ")
        End If
        ' Together with DISTINCT this yields one row per place and species pair, which is the unit
        ' AddFlaechen exports.
        strSQL.Append("GROUP BY tblFFHBewertung.GUID_Ort, tblFFHBewertung.ID_Art ")

        Return strSQL.ToString
    End Function


    Private Function GetNumToWork() As Integer
        Dim strSQL As New System.Text.StringBuilder

        ' The basis query is wrapped as a derived table named A so its grouped rows can be
        ' counted.
        strSQL.Append("SELECT COUNT(GUID_ORT) FROM (")
        strSQL.Append(GetSQLBasis)
        strSQL.Append(") A")

        Return _App.NetObjects.Access.ExecuteScalar(_App.Database.OLEDBConnection, strSQL.ToString, _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True)
    End Function

    Public Function DoExport() As Boolean
        Dim Result As Boolean = True

        _WorkState = eExportState.InProgress

        Dim LogFilePfadAusgabe As String = Path.GetDirectoryName(FileName) & "\" & Path.GetFileNameWithoutExtension(FileName) & "_Log.txt"
        ' Clears the log from an earlier run, since LogToFile only appends.
        If File.Exists(LogFilePfadAusgabe) Then File.Delete(LogFilePfadAusgabe)

        ' VB's And does not short-circuit, so AddFlaechen runs even if AddErsteller returned
        ' False; AddErsteller returns True on its one path.
        Result = Result And AddErsteller()
        Result = Result And AddFlaechen()

        ' On failure nothing is closed here; the cancel path in AddFlaechen calls StopExport(True)
        ' itself before returning False.
        If Result Then
            StopExport()
            _WorkState = eExportState.NoWork
            RaiseEvent WorkDone()
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Maps the stored rating values 1, 2 and 3 to the letters A, B and C; any other text gives an
    ''' empty string, which WriteElement drops.
    ''' </summary>
    Private Function GetBFNItemCode(ByVal Item As String) As String
        Select Case Item
            Case "1"
                Return "A"
            Case "2"
                Return "B"
            Case "3"
                Return "C"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Takes the end year of a six-year period, e.g. 2018 gives "4"; any year not listed gives an
    ''' empty string, so the element is left out.
    ''' </summary>
    Private Function GetBFNBerichtszeitraumCode(ByVal FFHJahr As Long) As String
        Select Case FFHJahr
            Case 2012
                Return "3"
            Case 2018
                Return "4"
            Case 2024
                Return "5"
            Case 2030
                Return "6"
            Case Else
                Return ""
        End Select
    End Function

    Private Sub AddFlaeche(oOrt As clsOrt)
        Dim strSQL As New System.Text.StringBuilder
        Dim strValues As New System.Text.StringBuilder
        Dim BioReg As String = ""
        Dim BundeslandKurz As String = ""
        Dim dsReader As DataSet
        Dim x As Double
        Dim y As Double
        ' Computed as in GetSQLBasis, so the year list below matches the one that selected this
        ' place.
        Dim FFHStartJahr As Integer = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(_Properties.Year)

        ' Includes the same three groups that the candidate query excludes, so years are found
        ' through these entries.
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.FFHTechnischeAspekte) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.UserKBSLokal) & ",")
        strValues.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.FFHKartierung))

        Select Case oOrt.BioReg
            Case clsData.eGeometrys.Alpin
                BioReg = "ALP"
            Case clsData.eGeometrys.Atlantik
                BioReg = "ATL"
            Case clsData.eGeometrys.Kontinen
                BioReg = "KON"
        End Select

        ' A place outside the three listed regions is logged, flagged in HasErrors and written
        ' without any element.
        If BioReg.Trim = "" Then
            _HasErrors = True
            LogToFile("Error: BioReg konnte nicht ermittelt werden: Ortsbezeichnung: " & oOrt.Ortsbezeichnung & " (GUID_Ort: " & FormatGUID_Std(oOrt.GUID_Ort) & ")")
            Exit Sub
        End If

        Select Case oOrt.Bundesland
            Case eBundeslaender.Baden_Wuerttemberg
                BundeslandKurz = "BW"
            Case eBundeslaender.Bayern
                BundeslandKurz = "BY"
            Case eBundeslaender.Brandenburg
                BundeslandKurz = "BB"
            Case eBundeslaender.Bremen
                BundeslandKurz = "HB"
            Case eBundeslaender.Hamburg
                BundeslandKurz = "HH"
            Case eBundeslaender.Hessen
                BundeslandKurz = "HE"
            Case eBundeslaender.Mecklenburg_Vorpommern
                BundeslandKurz = "MV"
            Case eBundeslaender.Niedersachsen
                BundeslandKurz = "NI"
            Case eBundeslaender.Nordrhein_Westfalen
                BundeslandKurz = "NW"
            Case eBundeslaender.Rheinland_Pfalz
                BundeslandKurz = "RP"
            Case eBundeslaender.Saarland
                BundeslandKurz = "SL"
            Case eBundeslaender.Sachsen
                BundeslandKurz = "SN"
            Case eBundeslaender.Sachsen_Anhalt
                BundeslandKurz = "ST"
            Case eBundeslaender.Schleswig_Holstein
                BundeslandKurz = "SH"
            Case eBundeslaender.Thüringen
                BundeslandKurz = "TH"
            Case eBundeslaender.Berlin
                BundeslandKurz = "BE"
            Case Else
                BundeslandKurz = "AW"
        End Select

        If BundeslandKurz.Trim = "" Then
            _HasErrors = True
            LogToFile("Error:  Bundesland konnte nicht ermittelt werden: Ortsbezeichnung: " & oOrt.Ortsbezeichnung & " (GUID_Ort: " & FormatGUID_Std(oOrt.GUID_Ort) & ")")
            Exit Sub
        End If

        x = oOrt.xWGS84
        y = oOrt.yWGS84
        If _EPSG <> 4326 Then
            ' The point is projected in place; if projection fails the place is logged and skipped
            ' before any element is opened, so the XML stays well formed.
            If Not _App.NetObjects.Projection.ProjectPoint(x, y, 4326, _EPSG) Then
                _HasErrors = True
                LogToFile("Error: Koordinaten konnten nicht transformiert werden: Ortsbezeichnung: " & oOrt.Ortsbezeichnung & " (GUID_Ort: " & FormatGUID_Std(oOrt.GUID_Ort) & ")")
                Exit Sub
            End If
        End If

        With _XMLobj
            .WriteStartElement("Referenz_Untersuchungsflaechen_Arten")
            WriteElement("ID", oOrt.ID_Ort_FFH_BfN)
            WriteElement("Biogeografische_Region", BioReg)
            WriteElement("Bundesland", BundeslandKurz)
            WriteElement("Lagebeschreibung", oOrt.Ortsbezeichnung)
            WriteElement("TK-25-Blattnummer", oOrt.MTB.Value)
            ' Rounded to whole units, e.g. 3512345.6 is written as 3512346.
            WriteElement("GK-Rechtswert", Math.Round(x, 0))
            WriteElement("GK-Hochwert", Math.Round(y, 0))
            ' Fixed value 1, the same ID that AddErsteller writes for the address block.
            WriteElement("Bearbeiterin", "1")

            ' Run for each of the six years of the window before the year query below reads the
            ' ratings.
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, oOrt.ID_Art_FFH_BfN, oOrt.GUID_Ort, FFHStartJahr, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, oOrt.ID_Art_FFH_BfN, oOrt.GUID_Ort, FFHStartJahr + 1, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, oOrt.ID_Art_FFH_BfN, oOrt.GUID_Ort, FFHStartJahr + 2, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, oOrt.ID_Art_FFH_BfN, oOrt.GUID_Ort, FFHStartJahr + 3, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, oOrt.ID_Art_FFH_BfN, oOrt.GUID_Ort, FFHStartJahr + 4, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
            _App.NetObjects.Functions.CheckFFHBewertungen(_App, oOrt.ID_Art_FFH_BfN, oOrt.GUID_Ort, FFHStartJahr + 5, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)

            strSQL.Append("SELECT DISTINCT(Jahr) FROM tblFFHBewertung ")
            strSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            ' The species comes from the loaded place object, not from the ID_Art column of the
            ' row that selected it.
            strSQL.Append("WHERE GUID_Ort=" & FormatGUID(oOrt.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND tblFFHBewertung.ID_Art=" & oOrt.ID_Art_FFH_BfN & " AND tblFFHKBS.ID_Projekt=1 ")
            strSQL.Append("AND Jahr IN (" & FFHStartJahr & "," & FFHStartJahr + 1 & "," & FFHStartJahr + 2 & "," & FFHStartJahr + 3 & "," & FFHStartJahr + 4 & "," & FFHStartJahr + 5 & ") AND (Flag_Zeitraum = 0 OR Flag_Zeitraum IS NULL) AND tblFFHKBS.ID_KBS IN (" & strValues.ToString & ")")

            dsReader = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True)
            If dsReader IsNot Nothing Then
                If dsReader.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsReader.Tables(0).Rows
                        ' Each year found gets its own Daten_Arten block, all nested inside this
                        ' area element.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(dr("Jahr"), 0)) Then
                            AddBewertungen(oOrt, oOrt.ID_Art_FFH_BfN, NZ(dr("Jahr"), 0))
                        End If
                    Next
                End If
            End If

            .WriteEndElement()
        End With
    End Sub

    ''' <summary>
    ''' Writes one Daten_Arten element for a place, species and year: header data, three optional
    ''' ABC ratings looked up one by one, then one parameter element per mapped criterion.
    ''' </summary>
    Private Sub AddBewertungen(oOrt As clsOrt, ID_Art As Integer, Jahr As Integer)
        Dim strValue As String
        Dim dsReader As DataSet
        Dim strSQL As New System.Text.StringBuilder
        Dim dNumber As Double

        With _XMLObj
            .WriteStartElement("Daten_Arten")
            WriteElement("Kartierungsjahr", Jahr)
            ' The period code comes from the end of the period that contains this year, e.g. a
            ' year mapped to end year 2024 gives "5".
            WriteElement("Berichtszeitraum", GetBFNBerichtszeitraumCode(_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)))
            WriteElement("Kartiererin", _Properties.ID_Bearbeiter_Kartierer)
            WriteElement("Bearbeiterin", _Properties.ID_Bearbeiter_Flaeche)
            WriteElement("Habitatgroesse", Math.Round(oOrt.Area, 0))

            ' Each ABC lookup targets one KBS group for the same place, species and year; a
            ' missing or unmapped value leaves the element out.
            strValue = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "GUID_Ort=" & FormatGUID(oOrt.GUID_Ort, _App.Database.OLEDBConnection) & " AND ID_Art=" & ID_Art & " AND ID_KBS=" & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Pop_ABC_UT) & " AND Jahr=" & Jahr & " AND (Flag_Zeitraum = 0 OR Flag_Zeitraum IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
            strValue = GetBFNItemCode(strValue)
            If strValue.Trim <> "" Then WriteElement("Pop_ABC", strValue)

            strValue = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "GUID_Ort=" & FormatGUID(oOrt.GUID_Ort, _App.Database.OLEDBConnection) & " AND ID_Art=" & ID_Art & " AND ID_KBS=" & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Hab_ABC_UT) & " AND Jahr=" & Jahr & " AND (Flag_Zeitraum = 0 OR Flag_Zeitraum IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
            strValue = GetBFNItemCode(strValue)
            If strValue.Trim <> "" Then WriteElement("Habitat_ABC", strValue)

            strValue = NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Bewertung", "tblFFHBewertung", "GUID_Ort=" & FormatGUID(oOrt.GUID_Ort, _App.Database.OLEDBConnection) & " AND ID_Art=" & ID_Art & " AND ID_KBS=" & _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Beeintraechtigungen_ABC_UT) & " AND Jahr=" & Jahr & " AND (Flag_Zeitraum = 0 OR Flag_Zeitraum IS NULL)", _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction), "")
            strValue = GetBFNItemCode(strValue)
            If strValue.Trim <> "" Then WriteElement("Beeintraechtigungen_ABC", strValue)

            strSQL.Append("SELECT * FROM tblFFHBewertung ")
            strSQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
            ' This query filters on the current project's ID, whereas the candidate and year
            ' queries use project 1.
            strSQL.Append("WHERE GUID_Ort=" & FormatGUID(oOrt.GUID_Ort, _App.Database.OLEDBConnection) & " AND tblFFHBewertung.ID_Art=" & ID_Art & " AND tblFFHKBS.ID_Projekt=" & _App.Projekt.ID & " ")
            strSQL.Append("AND Jahr=" & Jahr & " AND (Flag_Zeitraum = 0 OR Flag_Zeitraum IS NULL) AND (NOT ID_Mapping IS NULL AND ID_Mapping > 0)")

            dsReader = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, strSQL.ToString(), _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction)
            If dsReader IsNot Nothing Then
                If dsReader.Tables(0).Rows.Count > 0 Then
                    For Each dr As DataRow In dsReader.Tables(0).Rows

                        ' An expert rating above zero takes precedence over the normal rating.
                        If NZ(dr("Bewertung_Gutachterlich"), 0) > 0 Then
                            strValue = GetBFNItemCode(NZ(dr("Bewertung_Gutachterlich"), ""))
                        Else
                            strValue = GetBFNItemCode(NZ(dr("Bewertung"), ""))
                        End If

                        ' A criterion with no usable rating is logged with species and KBS and
                        ' skipped, while the rest of the block is still written.
                        If strValue.Trim = "" Then
                            _HasErrors = True
                            LogToFile("Error: Keine Bewertung vorhanden: Ortsbezeichnung: " & oOrt.Ortsbezeichnung & " (GUID_Ort: " & oOrt.GUID_Ort_Std & "), Art: " & _App.NetObjects.ArtData.ArtData(ID_Art).Art_Wissenschaftlich_Autor & " (ID_Art: " & ID_Art & "), Jahr: " & Jahr & ", ID_KBS: " & NZ(dr("ID_KBS"), 0))
                        Else
                            .WriteStartElement("Daten_Arten_Param_Jahr")
                            WriteElement("ParamID", NZ(dr("ID_Mapping"), "0"))
                            ' Uses the period of the configured export year, not of the row's
                            ' year.
                            WriteElement("Berichtszeitraum", GetBFNBerichtszeitraumCode(_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(_Properties.Year)))
                            WriteElement("Wert", strValue)

                            ' The value written as Grund is chosen by the criterion's data type,
                            ' each type reading its own value column.
                            Select Case NZ(dr("ID_DataType"), 0)
                                Case clsEnums.eFFHDataType.Long
                                    strValue = NZ(dr("Wert_Long"), "")
                                    If IsNumber(strValue) Then
                                        ' Whole-number values are written without a decimal part.
                                        WriteElement("Grund", CInt(strValue))
                                    End If
                                Case clsEnums.eFFHDataType.double
                                    strValue = NZ(dr("Wert_Double"), "")
                                    If IsNumber(strValue) Then
                                        ' Parse and ToString use the invariant culture. The replace
                                        ' makes "2,5" parse as 2.5 when the value was formatted
                                        ' with a comma as the decimal separator.
                                        dNumber = Double.Parse(strValue.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                                        WriteElement("Grund", dNumber.ToString(System.Globalization.CultureInfo.InvariantCulture))
                                    End If
                                Case clsEnums.eFFHDataType.Percent
                                    strValue = NZ(dr("Wert_Double"), "")
                                    If IsNumber(strValue) Then
                                        dNumber = Double.Parse(strValue.Replace(",", "."), System.Globalization.CultureInfo.InvariantCulture)
                                        ' Values above 1 are read as percentages and scaled, then
                                        ' clamped to 0..1, e.g. 45 gives 0.45, 150 gives 1.5 then
                                        ' 1, -5 gives 0 and 0.3 stays 0.3.
                                        If dNumber > 1 Then dNumber = dNumber / 100
                                        If dNumber > 1 Then dNumber = 1
                                        If dNumber < 0 Then dNumber = 0
                                        WriteElement("Grund", dNumber.ToString(System.Globalization.CultureInfo.InvariantCulture))
                                    End If
                                Case Else
                                    ' Types not listed fall back to the generic Wert column as
                                    ' text.
                                    WriteElement("Grund", NZ(dr("Wert"), ""))
                            End Select
                            .WriteEndElement()
                        End If
                    Next
                End If
            End If

            .WriteEndElement()
        End With
    End Sub

    Private Function AddFlaechen() As Boolean
        Dim dsReader As DataSet
        Dim counter As Integer = 0

        dsReader = _App.NetObjects.Access.GetDataSet(_App.Database.OLEDBConnection, GetSQLBasis, _App.Database.CommandTimeOut, False, _App.Database.OLEDBTransaction, True)
        ' No data or no rows returns False, so DoExport neither closes the file nor raises
        ' WorkDone.
        If dsReader Is Nothing Then Return False
        If dsReader.Tables(0).Rows.Count = 0 Then Return False

        For Each dr As DataRow In dsReader.Tables(0).Rows
            ' Cancel is checked once per row, so it takes effect between places; the partial file
            ' is deleted and WorkCanceled is raised instead of WorkDone.
            If _WorkState = eExportState.CancelQuestioned Then
                StopExport(True)
                _WorkState = eExportState.NoWork
                RaiseEvent WorkCanceled()
                Return False
            End If

            ' Rows without a place GUID or with a missing or non-numeric species ID are skipped
            ' silently and do not advance the progress count.
            If NZ(dr("GUID_Ort"), "").ToString.Trim = "" Then
                Continue For
            End If

            If NZ(dr("ID_Art"), 0) = 0 Then
                Continue For
            End If

            If Not NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(dr("ID_Art"), 0)) Then
                Continue For
            End If

            ' The place is loaded in full from its GUID; its own species and BFN IDs decide
            ' whether it is exportable.
            Dim oOrt As New clsOrt(_App, NZ(dr("GUID_Ort"), "").ToString, False)
            If oOrt.ID_Art_FFH_BfN = 0 Then
                _HasErrors = True
                LogToFile("Error: Ort ohne Artzuordnung: Ortsbezeichnung: " & oOrt.Ortsbezeichnung & " (GUID_Ort: " & FormatGUID_Std(oOrt.GUID_Ort) & ")")
                Continue For
            End If
            If oOrt.ID_Ort_FFH_BfN.Trim = "" Then
                _HasErrors = True
                LogToFile("Error: Ort ohne BfN-ID: Ortsbezeichnung: " & oOrt.Ortsbezeichnung & " (GUID_Ort: " & FormatGUID_Std(oOrt.GUID_Ort) & ")")
                Continue For
            End If

            AddFlaeche(oOrt)

            counter += 1
            ' Flushes buffered output after every 501 written places, then restarts the count.
            If counter > 500 Then
                _XMLobj.Flush()
                counter = 0
            End If

            ' Counted even when AddFlaeche skipped the place with an error, so progress follows
            ' rows handled, not elements written.
            _NumWorkDone += 1
            If _Progress IsNot Nothing Then
                _Progress.Value = _NumWorkDone
                ' Pumps messages so the bar repaints and a cancel click can reach the handler that
                ' sets CancelQuestioned.
                System.Windows.Forms.Application.DoEvents()
            End If
        Next

        Return True
    End Function

    Private Function AddErsteller() As Boolean
        With _XMLobj
            ' Writes a single creator address with ID 1; empty fields are omitted by WriteElement.
            .WriteStartElement("Referenz_Adressen")
            WriteElement("ID", 1)
            WriteElement("Ansprechperson_Vorname", _Properties.Ersteller_Vorname)
            WriteElement("Ansprechperson_Nachname", _Properties.Ersteller_Nachname)
            WriteElement("Behörde_Institution_Firma", _Properties.Ersteller_Organisation)
            WriteElement("Straße_Hausnummer", _Properties.Ersteller_Adresse)
            WriteElement("Postleitzahl", _Properties.Ersteller_PLZ)
            WriteElement("Ort", _Properties.Ersteller_Ort)
            WriteElement("Telefonnummer", _Properties.Ersteller_Telefon)
            WriteElement("E-Mail-Adresse", _Properties.Ersteller_eMail)
            .WriteEndElement()

        End With
        Return True
    End Function

    ''' <summary>
    ''' Non-string arguments such as integers and rounded doubles arrive here converted to text. An
    ''' empty tag name or a blank value writes nothing, which is how optional elements are left out.
    ''' </summary>
    Private Sub WriteElement(ByVal TagName As String, ByVal Value As String)
        If TagName.Trim = "" Then Exit Sub
        If Value.Trim = "" Then Exit Sub

        With _XMLobj
            .WriteStartElement(TagName)
            .WriteString(Value)
            .WriteEndElement()
        End With
    End Sub

    Private Sub _Progress_CancelClicked() Handles _Progress.CancelClicked
        Dim res As DialogResult = MessageBox.Show("Möchten Sie den Export wirklich abbrechen?", _App.Version.AppTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = System.Windows.Forms.DialogResult.Yes Then
            ' Only sets the state; the row loop in AddFlaechen notices it on its next pass and
            ' does the cleanup.
            _WorkState = eExportState.CancelQuestioned
            _Progress.CloseProgress()
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub

End Class
