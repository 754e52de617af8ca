' Writes an XML file of FFH species monitoring data for one species, reporting period and
' biogeographic region, reading places, assessments and survey dates from the application
' database. A caller builds the exporter with the application object, sets Properties and
' FileName, then calls StartExport and, if that returns True, DoExport. StartExport opens the
' writer, selects the places and shows a progress form. DoExport writes the header data and one
' Untersuchungsflaeche element per place. All Add_ methods write into the shared writer _XMLobj,
' so each must close every element it opens. Failures are logged and returned as False, which
' stops the export and deletes the partial file.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Assistents.Functions
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.GIS
Imports NORNERIO.Standard.GIS.clsData
Imports NORNERIO.Standard.Components.Forms

Class clsExport_BFN_Monitoring_2017

  ' ============================================================================
  Private Const cRegistryName As String = "NORNERIO.MultiBaseCS.Interfaces"
  ' ============================================================================

  ' --- Class/instance
  Private _App As clsApplication
  ''' <summary>
  ''' Export settings. ID_Art, Year, BioReg, OnlyBundesmonitoring and Grund_Abweichung are read from
  ''' here, so this must be set before StartExport. If it is Nothing, SetPlaces throws inside its
  ''' Try and returns False, and StartExport then reports that there is no data.
  ''' </summary>
  Private _Properties As mdlWorkProperties.clsExport_XML_BFN_Monitoring_2017_Properties
  ''' <summary>
  ''' Formatted GUID strings of the places to export, filled by SetPlaces in order of the place
  ''' designation. DoExport writes one Untersuchungsflaeche per entry, in this order.
  ''' </summary>
  Private _Places As List(Of String)
  ''' <summary>
  ''' The one writer that every Add_ method writes into. StartExport creates it and StopExport
  ''' closes it, so DoExport can only work between those two calls.
  ''' </summary>
  Private _XMLobj As XmlTextWriter
  Private _FileName As String
  Private _HasErrors As Boolean

  ' -- Work status
  Private _WorkState As mdlEnums.eExportState                               ' Export state
  ''' <summary>
  ''' Set to the number of selected places in StartExport and used as the maximum of the progress
  ''' form.
  ''' </summary>
  Private _NumToWork As Integer                                             ' Number of generated geometries
  ''' <summary>
  ''' Reset to 0 by StartExport and counted up by DoExport after each place is written successfully.
  ''' </summary>
  Private _NumWorkDone As Integer                                           ' Number of processed generated objects
  Public Event WorkDone()                                                   ' Event if work is done
  Public Event WorkCanceled()                                               ' Event if work is canceled

  ' -- Documentation and progress report
  Private WithEvents _Progress As frmProgress                               ' Progress-instance
  Private _ShowProgress As Boolean                                          ' Display progress?

  'Properties ----------------------------------------------------------------------------------------------------------------------
  Public ReadOnly Property HasErrors As Boolean
    Get
      Return _HasErrors
    End Get
  End Property
  Public Property Places As List(Of String)
    Get
      ' Creates the list on first read, but only when an application object exists. SetPlaces
      ' relies on this: it calls Me.Places.Clear() before it adds to the field directly.
      If (_Places Is Nothing) And (Not _App Is Nothing) Then _Places = New List(Of String)
      Return _Places
    End Get
    Set(value As List(Of String))
      _Places = value
    End Set
  End Property
  Public Property ShowProgress As Boolean
    Get
      Return _ShowProgress
    End Get
    Set(value As Boolean)
      _ShowProgress = value
    End Set
  End Property
  Public Property FileName() As String
    Get
      Return _FileName
    End Get
    Set(value As String)
      ' The value is trimmed when assigned, so surrounding blanks are not stored. Assigning
      ' Nothing throws, because Trim is called on it.
      _FileName = value.Trim
    End Set
  End Property
  Public ReadOnly Property Application As clsApplication
    Get
      Return _App
    End Get
  End Property
  Public Property Properties As mdlWorkProperties.clsExport_XML_BFN_Monitoring_2017_Properties
    Get
      Return _Properties
    End Get
    Set(value As mdlWorkProperties.clsExport_XML_BFN_Monitoring_2017_Properties)
      _Properties = value
    End Set
  End Property
  ''' <summary>
  ''' StartExport only proceeds while this is NoWork. DoExport sets it back to NoWork after a
  ''' successful export.
  ''' </summary>
  Public Property WorkState() As mdlEnums.eExportState
    Get
      Return _WorkState
    End Get
    Set(value As mdlEnums.eExportState)
      _WorkState = value
    End Set
  End Property
  Public ReadOnly Property NumToWork() As Integer
    Get
      Return _NumToWork
    End Get
  End Property
  Public ReadOnly Property NumWorkDone() As Integer
    Get
      Return _NumWorkDone
    End Get
  End Property

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Constructor
  ''' </summary>
  ''' <param name="Application">Application-object</param>
  ''' --------------------------------------------------------------------------------
  Public Sub New(Application As clsApplication)

    MyBase.New()

    ' -- Settings
    _App = Nothing
    _Properties = Nothing
    _XMLobj = Nothing
    _FileName = ""
    _HasErrors = False

    ' -- Variables
    _WorkState = mdlEnums.eExportState.NoWork
    _NumToWork = 0
    _NumWorkDone = 0
    ' The progress form is shown by default. Set ShowProgress to False before StartExport to run
    ' without that window.
    _ShowProgress = True

    ' -- Instance
    _App = Application
  End Sub


  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Write log file
  ''' </summary>
  ''' --------------------------------------------------------------------------------
  Private Sub LogToFile(LogText As String)

    Try
      Dim LogFileName As String = System.IO.Path.GetDirectoryName(Me.FileName) & "\" & _
                                  System.IO.Path.GetFileNameWithoutExtension(Me.FileName) & "_Log.txt"
      LogTextToFile(LogText, LogFileName, True)
    Catch ex As Exception
    End Try
  End Sub


  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Selects the geometries to export
  ''' </summary>
  ''' <returns>True if successfully</returns>
  ''' <remarks>New selected geometries are added, geometries from previous selections
  ''' (even if from the specified activity) are not included!!</remarks>
  ''' --------------------------------------------------------------------------------
  Private Function SetPlaces() As Boolean

    ' Fills Places with the places of the chosen species and period whose biogeographic region
    ' matches Properties.BioReg. Places selected earlier are discarded, because the list is
    ' cleared before filling.
    Dim SQL As New StringBuilder

    Try

      _App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Properties.Year)

      ' --- Read the places from the database
      SQL.Append("SELECT tblGeometrie.GUID_Ort AS GUID_Ort, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84, tblGeometrie.ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN FROM tblGeometrie ")
      ' The LEFT JOIN on the place types, together with the WHERE test that its GUID_Ort is not
      ' NULL, keeps only places that have a place-type row with ID_Ortstyp 12. The join on detail
      ' 42 stays optional unless OnlyBundesmonitoring adds a condition on it.
      SQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
      SQL.Append("WHERE NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND tblGeometrie.ID_Art_FFH_BfN=" & Properties.ID_Art & " AND ")
      ' GetFFHDataPeriodNumberFlagField supplies the name of the flag column for the chosen
      ' reporting year. Only places with that flag set to 1 are read.
      SQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Properties.Year) & "=1 ")
      ' A place needs a non-empty FFH place ID, because the loop below first tries to read the
      ' region from that ID.
      SQL.Append("AND NOT tblGeometrie.ID_Ort_FFH_BfN IS NULL AND tblGeometrie.ID_Ort_FFH_BfN <> ''")
      If Properties.OnlyBundesmonitoring Then
        ' This condition is on the optionally joined detail row. Places without such a row have a
        ' NULL ID_Referenz there, so they are dropped as well.
        SQL.Append(" AND tblGeometrieDetails.ID_Referenz=1 ")
      End If

      ' The leading space is needed because the clause before it ends without a space when
      ' OnlyBundesmonitoring is False.
      SQL.Append(" ORDER BY tblGeometrie.Ortsbezeichnung")
      Dim Places As DataSet = _App.Database.GetDataset(SQL.ToString)
      ' Clear is called through the property so the list gets created if it is still Nothing. The
      ' loop below then adds to _Places directly.
      Me.Places.Clear()

      Dim ID_Ort_FFH_BfN As String = ""
      Dim xWGS84 As Double = 0
      Dim yWGS84 As Double = 0
      Dim newBioReg As eGeometrys

      ' Each row's region comes from its FFH place ID when the ID contains ALP, ATL or KON,
      ' ignoring case. Otherwise it comes from the WGS84 coordinates. Only places whose region
      ' equals Properties.BioReg are kept.
      For Each row As DataRow In Places.Tables(0).Rows

        ' Reset for each row so a region found for the previous place cannot carry over.
        newBioReg = 0

        ID_Ort_FFH_BfN = NZ(row("ID_Ort_FFH_BFN"), "")
        ' A NULL coordinate makes CDbl throw, which ends the whole selection in the Catch below.
        ' SetPlaces then returns False and StartExport reports that no data exists.
        xWGS84 = CDbl(row("xWGS84"))
        yWGS84 = CDbl(row("yWGS84"))

        ' --- 1. Nachfragen der Biogerafischen Region aus dem Funktionsnamen ---
        If ID_Ort_FFH_BfN.ToUpper.Contains("ALP") Then newBioReg = eGeometrys.FFHRegionsgrenzen_ALP
        ' The three tests run one after another, so a later match wins. An ID that contains both
        ' ALP and KON is assigned KON.
        If ID_Ort_FFH_BfN.ToUpper.Contains("ATL") Then newBioReg = eGeometrys.FFHRegionsgrenzen_ATL
        If ID_Ort_FFH_BfN.ToUpper.Contains("KON") Then newBioReg = eGeometrys.FFHRegionsgrenzen_KON

        ' --- 2. Nachfragen der Biogerafischen Region aus den Koordinaten ---
        If newBioReg = eGeometrys.Unknown Then newBioReg = _App.NetObjects.Functions.GetFFHBioReg(xWGS84, yWGS84)

        ' --- Test ob die Biogerafischen Regionen der Auswal des Users entsprechen ---
        If newBioReg = Properties.BioReg Then
          ' --- Add place ---
          _Places.Add(FormatGUID_Std(NZ(row("GUID_Ort"), "").ToString))
        End If

      Next

      ' Returns True even when no place matched, because StartExport checks the count separately.
      Return True

    Catch ex As Exception

      ' Errors are logged with the class and method name and turned into False. This pattern is
      ' repeated in every method of the class.
      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)

      Return False
    End Try

  End Function


  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Starts export
  ''' </summary>
  ''' <returns>True/False</returns>
  ''' --------------------------------------------------------------------------------
  Public Function StartExport() As Boolean

    Try

      ' --- Check status
      If Not _WorkState = eExportState.NoWork Then
        Return False
      End If

      ' --- XML-Dokument öffnen und Root schreiben ---
      _XMLobj = New XmlTextWriter(_FileName, System.Text.Encoding.GetEncoding("UTF-8"))
      With _XMLobj
        .Formatting = Formatting.Indented
        .Indentation = 4

        .WriteStartDocument()
        ' The root element stays open. DoExport writes into it, and StopExport closes it.
        .WriteStartElement("FFH_Monitoring_Arten")

        ' The namespace declarations and the schema location are written as plain attribute
        ' strings on the root element.
        .WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
        .WriteAttributeString("xsi:schemaLocation", "http://bfn.de/FFH_Monitoring/Arten FFH_Monitoring_Arten.xsd")
        .WriteAttributeString("xmlns", "http://bfn.de/FFH_Monitoring/Arten")

      End With

      ' --- Select Places ---
      If Not SetPlaces() Then
        ' A failed selection and an empty one both lead to the same message and the same cleanup:
        ' the file just created is deleted and False is returned.
        MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        StopExport(True)
        Return False
      End If

      ' The number of places read here sets the progress range, and it is checked for zero just
      ' below.
      _NumToWork = Me.Places.Count
      _NumWorkDone = 0

      ' --- Check if works to do ---
      If _NumToWork = 0 Then
        MessageBox.Show("Es sind keine Daten zum Exportieren vorhanden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        StopExport(True)
        Return False
      End If

      ' --- Create the progress form ---
      If _ShowProgress Then
        ' The progress bar runs from 0 to the number of places in steps of 1. DoExport sets its
        ' Value after each place.
        _Progress = New frmProgress(False)
        With _Progress
          .AllowCancel = True
          .Title = _App.Version.AppTitle
          .MinValue = 0
          .MaxValue = Me.NumToWork
          .Value = 0
          .Increment = 1
          .InfoText = "BFN-Monitoring Daten werden exportiert... Bitte warten..."
          .Show(_App.System.MainWindow)
          .Refresh()
        End With
        ' DoEvents lets the newly shown form paint before the long export loop runs on the same
        ' thread.
        System.Windows.Forms.Application.DoEvents()
      End If

      Return True

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)

      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Stop export
  ''' </summary>
  ''' <param name="DeleteFile">Delete the file?</param>
  ''' <returns>True/false</returns>
  ''' --------------------------------------------------------------------------------
  Private Function StopExport(Optional ByVal DeleteFile As Boolean = False) As Boolean

    Try

      ' --- Close XML-Document and delete if desired
      If _XMLobj Is Nothing Then
        ' Returns False at once when no writer exists. In that case this call does not close the
        ' progress form either.
        Return False
      Else

        Try
          ' Closes the element that is still open, normally the root. An error from the writer is
          ' ignored here so that Close still runs.
          _XMLobj.WriteEndElement()
        Catch ex As Exception
        End Try

        _XMLobj.Close()

        ' Every failure path passes True here, so a partial or empty XML file is not left behind.
        If DeleteFile Then
          If System.IO.File.Exists(_FileName) Then
            System.IO.File.Delete(_FileName)
            ' If the file still exists after File.Delete, a second attempt is made through the
            ' Visual Basic FileSystem helper.
            If System.IO.File.Exists(_FileName) Then
              Microsoft.VisualBasic.FileIO.FileSystem.DeleteFile(_FileName)
            End If
          End If
        End If
      End If

      If Not _Progress Is Nothing Then
        _Progress.CloseProgress()
        ' Clearing the reference stops the progress updates in DoExport and keeps a later call
        ' from closing the form again.
        _Progress = Nothing
        System.Windows.Forms.Application.DoEvents()
      End If

      Return True

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)

      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Work
  ''' </summary>
  ''' <returns>True/false</returns>
  ''' --------------------------------------------------------------------------------
  Public Function DoExport() As Boolean

    ' Precondition: StartExport has returned True, so the writer is open inside the root element
    ' and Places is filled.
    Dim Ok As Boolean = True

    Try

      ' Alle Standorte durchgehen und Daten ausgeben
      Ok = Add_BasisDaten()

      If Ok Then

        _XMLobj.WriteStartElement("ListeUntersuchungsflaeche")

        ' Ok = Ok And ... keeps the first failure. The loop then stops without counting that
        ' place, and the partial file is deleted below.
        For Each ID_Ort In Places

          ' -- Daten ausgeben
          Ok = Ok And Add_Untersuchungsflaeche(ID_Ort)
          If Not Ok Then Exit For

          _NumWorkDone += 1
          If Not _Progress Is Nothing Then
            _Progress.Value = _NumWorkDone
            System.Windows.Forms.Application.DoEvents()
          End If

        Next

        ' Closes ListeUntersuchungsflaeche even after an early exit from the loop, before
        ' StopExport closes the root.
        _XMLobj.WriteEndElement()

      End If

      If Ok Then
        ' -- Finished exporting -------------------------------------------------------
        StopExport()
        ' On success the file is kept and the writer is already closed. WorkState returns to
        ' NoWork so that StartExport can run again, and then WorkDone is raised.
        _WorkState = eExportState.NoWork
        RaiseEvent WorkDone()
      Else
        StopExport(True)
      End If

      Return Ok

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      ' Any exception during writing is logged, then the writer is closed and the partial file is
      ' deleted.
      StopExport(True)

      Return False
    End Try

  End Function

  Private Function Add_BasisDaten() As Boolean

    ' Writes the header elements that come before the place list: BiogeografischeRegion with a
    ' Bundesland attribute, then Taxtyp, Art and Abweichungsgrund, all directly inside the root.
    Dim strAbk As String = ""
    Dim strName As String = ""

    Try

      _XMLobj.WriteStartElement("BiogeografischeRegion")

      ' strAbk gets the state abbreviation. For some states strName also gets a preset region,
      ' which the BioReg selection below overwrites when BioReg is ALP, KON or ATL. Example:
      ' Hessen with BioReg ATL writes Bundesland="HE" with the text ATL, and with any other BioReg
      ' it writes KON. Values with an empty case leave strAbk empty.
      Select Case _App.System.Bundesland
        Case eBundeslaender.Baden_Wuerttemberg : strAbk = "BW"
        Case eBundeslaender.Bayern : strAbk = "BY"
        Case eBundeslaender.Brandenburg : strAbk = "BB"
        Case eBundeslaender.Bremen : strAbk = "HB" : strName = "ATL"
        Case eBundeslaender.Hamburg : strAbk = "HH" : strName = "ATL"
        Case eBundeslaender.Hessen : strAbk = "HE" : strName = "KON"
        Case eBundeslaender.Mecklenburg_Vorpommern : strAbk = "MV"
        Case eBundeslaender.Niedersachsen : strAbk = "NI"
        Case eBundeslaender.Nordrhein_Westfalen : strAbk = "NW"
        Case eBundeslaender.Rheinland_Pfalz : strAbk = "RP"
        Case eBundeslaender.Saarland : strAbk = "SL"
        Case eBundeslaender.Sachsen : strAbk = "SN" : strName = "KON"
        Case eBundeslaender.Sachsen_Anhalt : strAbk = "ST"
        Case eBundeslaender.Schleswig_Holstein : strAbk = "SH"
        Case eBundeslaender.Thüringen : strAbk = "TH" : strName = "KON"
        Case eBundeslaender.Deutschland
        Case eBundeslaender.Funktionsberechtigung
        Case eBundeslaender.Arbeitsmappe
        Case eBundeslaender.alleAnzeigen
        Case eBundeslaender.None

          ' --- National
        Case eBundeslaender.National
        Case eBundeslaender.AussteigenAendern
        Case eBundeslaender.OrtZuordnen

          ' --- International
        Case eBundeslaender.AWZone : strAbk = "AW"
        Case eBundeslaender.Berlin : strAbk = "BE"

      End Select

      Select Case _Properties.BioReg

        Case eGeometrys.FFHRegionsgrenzen_ALP
          strName = "ALP"

        Case eGeometrys.FFHRegionsgrenzen_KON
          strName = "KON"

        Case eGeometrys.FFHRegionsgrenzen_ATL
          strName = "ATL"

      End Select

      ' The attribute is written before WriteString, because attributes can only follow the start
      ' tag.
      _XMLobj.WriteAttributeString("Bundesland", strAbk)
      _XMLobj.WriteString(strName)

      _XMLobj.WriteEndElement()
      WriteXMLElement(_XMLobj, "Taxtyp", _App.NetObjects.Functions.GetFFHBFNTaxTyp(_App, Properties.ID_Art))

      ' --- !!! Ausnahme !!! ---
      ' -- Asiat. Störgrasmotte hat eine falsche Code in der Arten-Datenbank (GRAPBILI)
      strAbk = _App.NetObjects.Functions.GetFFHBFNArtCode(_App, Properties.ID_Art)
      ' The code is compared trimmed and in upper case, so any spelling of GRAPBILI is replaced by
      ' GRAPBIL. All other codes are written exactly as returned.
      Select Case strAbk.Trim.ToUpper
        Case "GRAPBILI"
          strAbk = "GRAPBIL"
      End Select
      WriteXMLElement(_XMLobj, "Art", strAbk)

      WriteXMLElement(_XMLobj, "Abweichungsgrund", Properties.Grund_Abweichung)

      Return True

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)

      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Gibt alle Gutachter eines FFH-Monitoringortes zurück
  ''' </summary>
  ''' <param name="GUID_Ort">GUID des FFH-Ortes als String</param>
  ''' <param name="Jahr">Jahr in dem die Gutachter draußen waren</param>
  ''' <returns>Liste mit GUIDs als String</returns>
  ''' --------------------------------------------------------------------------------
  Private Function GetBearbeiter(ByVal GUID_Ort As String, ByVal Jahr As Integer) As List(Of String)

    ' Collects the distinct observers of single-criterion assessments of the species at this place
    ' and year. These are rows with Flag_Zeitraum 0 and ID_Mapping > 0, outside the KBS groups e1
    ' to e6. Returns an empty list when nothing matches or the query fails, and Add_Jahresdaten
    ' then writes an empty editor element.
    Dim SQL As New StringBuilder
    Dim ds As DataSet
    Dim Gutachter As New List(Of String)

    Try

      SQL.Clear()
      SQL.Append("SELECT DISTINCT(tblFFHBewertung.GUID_Beobachter) AS GUID_Beobachter " & _
        " FROM tblFFHBewertung ")
      SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
      SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      SQL.Append("tblFFHBewertung.ID_Art=" & Properties.ID_Art & " AND tblFFHBewertung.Jahr=" & Jahr & " AND tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHKBS.ID_Mapping > 0 AND ")
      SQL.Append("tblFFHBewertung.ID_KBS NOT IN (")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e1) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e2) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e3) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e4) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e6) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e5))
      SQL.Append(")")
      ds = _App.Database.GetDataset(SQL.ToString)

      If ds.Tables(0).Rows.Count = 0 Then
        Return Gutachter
      End If

      For Each row As DataRow In ds.Tables(0).Rows
        Gutachter.Add(NZ(row("GUID_Beobachter"), "").ToString)
      Next

      Return Gutachter

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return Gutachter
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Gibt alle Kartierer eines FFH-Monitoringortes zurück
  ''' </summary>
  ''' <param name="GUID_Ort">GUID des FFH-Ortes als String</param>
  ''' <param name="Jahr">Jahr in dem die Kartierer draußen waren</param>
  ''' <returns>Liste mit GUIDs als String</returns>
  ''' --------------------------------------------------------------------------------
  Private Function GetKartierer(ByVal GUID_Ort As String, ByVal Jahr As Integer) As List(Of String)

    ' Collects the distinct observers from survey data of this place and of every geometry whose
    ' GUID_Parent is this place. The species may appear as found, as a negative record or as not
    ' mapped, in the given year. Returns an empty list when there are no rows or on error.
    Dim SQL As New StringBuilder
    Dim ds As DataSet
    Dim Beobachter As New List(Of String)

    Try

      SQL.Clear()
      SQL.Append("SELECT DISTINCT(tblDaten.GUID_Beobachter) AS GUID_Beobachter " & _
        "FROM tblDaten ")
      SQL.Append("INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
      SQL.Append("WHERE (tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR " & _
                 "tblGeometrie.GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND ")
      SQL.Append("(ID_Art=" & Properties.ID_Art & " OR " & _
                 "ID_Art_Negativnachweis=" & Properties.ID_Art & " OR " & _
                 "ID_Art_NichtKartiert=" & Properties.ID_Art & ") AND " & _
                 "Jahr=" & Jahr)
      ds = _App.Database.GetDataset(SQL.ToString)

      If ds.Tables(0).Rows.Count = 0 Then Return Beobachter

      For Each row As DataRow In ds.Tables(0).Rows
        Beobachter.Add(NZ(row("GUID_Beobachter"), "").ToString)
      Next

      Return Beobachter

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return Beobachter
    End Try

  End Function

  Private Function Add_Untersuchungsflaeche(ByVal GUID_Ort As String) As Boolean

    ' Writes one Untersuchungsflaeche element for a place. Returns False when the place row is
    ' missing, a query fails or a year fails, and DoExport then aborts and deletes the file.
    Dim Ok As Boolean = True
    Dim ds As DataSet
    Dim SQL As New StringBuilder
    Dim ID_Ort_FFH_BFN As String

    ' --- Details des Monitoring ---
    Dim ID As Integer = 0
    Dim xWGS84 As Double = 0
    Dim yWGS84 As Double = 0

    ' --- Jahresdaten ---
    Dim Jahr_von As Integer = 0
    Dim Jahr_bis As Integer = 0
    Dim Flaeche As Integer = 0
    Dim LandID As String = ""
    Dim Bemerkungen As String = ""

    ' --- Liste myt den zu bewertenden Jahren ---
    Dim JahreListe As New List(Of Integer)

    ' --- Details erloschener Flächen
    Dim FehlerstatusAlt As Boolean = False
    Dim Tuexdatum As String = ""
    Dim Faechennummer As String = ""
    Dim Faechenwechselzeitpunkt As String = ""
    Dim Erloschen_Grund As String = ""

    Try

      ' --- Tests, ob nötige Bewertungen vorhanden -----------------------------------

      Jahr_von = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Properties.Year)
      ' CheckFFHBewertungen is called for six consecutive years starting at the period's first
      ' year; for example, a start year of 2013 covers 2013 through 2018. The last argument is
      ' True whenever a state is configured. These calls run before the assessed years are queried
      ' below.
      _App.NetObjects.Functions.CheckFFHBewertungen(_App, Properties.ID_Art, GUID_Ort, Jahr_von, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
      _App.NetObjects.Functions.CheckFFHBewertungen(_App, Properties.ID_Art, GUID_Ort, Jahr_von + 1, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
      _App.NetObjects.Functions.CheckFFHBewertungen(_App, Properties.ID_Art, GUID_Ort, Jahr_von + 2, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
      _App.NetObjects.Functions.CheckFFHBewertungen(_App, Properties.ID_Art, GUID_Ort, Jahr_von + 3, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
      _App.NetObjects.Functions.CheckFFHBewertungen(_App, Properties.ID_Art, GUID_Ort, Jahr_von + 4, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)
      _App.NetObjects.Functions.CheckFFHBewertungen(_App, Properties.ID_Art, GUID_Ort, Jahr_von + 5, eBundeslaender.None, _App.System.Bundesland <> eBundeslaender.None)

      ' --- Grunddaten ---------------------------------------------------------------

      ' -- Fläche identifizieren
      _XMLobj.WriteStartElement("Untersuchungsflaeche")

      ' The Untersuchungsflaeche element is already open when the place row is read. If the row is
      ' missing, the method returns False with it still open, and DoExport then deletes the file.
      SQL.Clear()
      SQL.Append("SELECT MTB AS MTB, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, xWGS84 AS xWGS84, yWGS84 AS yWGS84, Ortsbezeichnung AS Ortsbezeichnung, ")
      SQL.Append("tblDetails_Erloschen.ID_Referenz AS Erloschen, tblDetails_Lage.Wert AS Lagebeschreibung, Bemerkung AS Bemerkung, ID_LageFFHGebiet AS ID_LageFFHGebiet, ID_Ort_FFH_Land AS ID_Ort_FFH_Land, ")
      SQL.Append("tblDetails_Verlustgruende.Wert AS Verlustgruende, tblDetails_Ersatzflaeche.Wert AS Ersatzflaeche, tblDetails_Verlustzeitpunkt.Wert AS Verlustzeitpunkt, tblDetails_Ersatzzeitpunkt.Wert AS Ersatzzeitpunkt ")
      SQL.Append("FROM tblGeometrie ")
      ' Each detail is joined as its own alias of tblGeometrieDetails, filtered by its own
      ' ID_Zusatzinfo. A missing detail therefore gives NULL in that column instead of dropping
      ' the place.
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Erloschen ON tblGeometrie.GUID_Ort = tblDetails_Erloschen.GUID_Ort AND tblDetails_Erloschen.ID_Zusatzinfo=87 ")
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Verlustgruende ON tblGeometrie.GUID_Ort = tblDetails_Verlustgruende.GUID_Ort AND tblDetails_Verlustgruende.ID_Zusatzinfo=84 ")
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Ersatzflaeche ON tblGeometrie.GUID_Ort = tblDetails_Ersatzflaeche.GUID_Ort AND tblDetails_Ersatzflaeche.ID_Zusatzinfo=85 ")
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Verlustzeitpunkt ON tblGeometrie.GUID_Ort = tblDetails_Verlustzeitpunkt.GUID_Ort AND tblDetails_Verlustzeitpunkt.ID_Zusatzinfo=86 ")
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Ersatzzeitpunkt ON tblGeometrie.GUID_Ort = tblDetails_Ersatzzeitpunkt.GUID_Ort AND tblDetails_Ersatzzeitpunkt.ID_Zusatzinfo=88 ")
      SQL.Append("LEFT OUTER JOIN tblGeometrieDetails tblDetails_Lage ON tblGeometrie.GUID_Ort = tblDetails_Lage.GUID_Ort AND tblDetails_Lage.ID_Zusatzinfo=12 ")
      SQL.Append("WHERE tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True))
      ds = _App.Database.GetDataset(SQL.ToString)
      If ds.Tables(0).Rows.Count = 0 Then Return False

      ' A NULL ID_Referenz counts as not extinct, and any nonzero value marks the place as
      ' extinct. An extinct place writes Erloschen=true and gets its loss details after the yearly
      ' data.
      FehlerstatusAlt = CBool(NZ(ds.Tables(0).Rows(0).Item("Erloschen"), "0"))
      Tuexdatum = CStr(NZ(ds.Tables(0).Rows(0).Item("Verlustzeitpunkt"), ""))
      Faechennummer = CStr(NZ(ds.Tables(0).Rows(0).Item("Ersatzflaeche"), ""))
      Faechenwechselzeitpunkt = CStr(NZ(ds.Tables(0).Rows(0).Item("Ersatzzeitpunkt"), ""))
      Erloschen_Grund = CStr(NZ(ds.Tables(0).Rows(0).Item("Verlustgruende"), ""))

      If FehlerstatusAlt Then
        _XMLobj.WriteAttributeString("Erloschen", "true")
      Else
        _XMLobj.WriteAttributeString("Erloschen", "false")
      End If

      ID = 0
      ID_Ort_FFH_BFN = CStr(NZ(ds.Tables(0).Rows(0).Item("ID_Ort_FFH_BFN"), ""))
      ' The numeric ID is the suffix after the last underscore, or else after the last hyphen;
      ' Jahr_bis only holds the separator position here. Examples: ABC_0042 gives 42, XY-7 gives
      ' 7, and A_b-5 gives 5 because b-5 is not a number. Without a numeric suffix, ID stays 0 and
      ' no ID element is written.
      If Not ID_Ort_FFH_BFN.Trim = "" Then
        If ID = 0 Then
          Jahr_bis = ID_Ort_FFH_BFN.LastIndexOf("_")
          If Jahr_bis > -1 Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID_Ort_FFH_BFN.Substring(Jahr_bis + 1).Trim) Then ID = CInt(ID_Ort_FFH_BFN.Substring(Jahr_bis + 1).Trim)
          End If
        End If
        If ID = 0 Then
          Jahr_bis = ID_Ort_FFH_BFN.LastIndexOf("-")
          If Jahr_bis > -1 Then
            If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(ID_Ort_FFH_BFN.Substring(Jahr_bis + 1).Trim) Then ID = CInt(ID_Ort_FFH_BFN.Substring(Jahr_bis + 1).Trim)
          End If
        End If
      End If

      xWGS84 = CDbl(NZ(ds.Tables(0).Rows(0).Item("xWGS84"), 0))
      yWGS84 = CDbl(NZ(ds.Tables(0).Rows(0).Item("yWGS84"), 0))
      ' Projects the point from EPSG 4326 (WGS 84) to EPSG 31467, a Gauss-Krüger zone, for the GK
      ' elements below. If projection fails, both values are set to 0 and neither GK element is
      ' written.
      If Not _App.NetObjects.Projection.ProjectPoint(xWGS84, yWGS84, 4326, 31467) Then
        xWGS84 = 0
        yWGS84 = 0
      End If

      Flaeche = 0

      LandID = CStr(NZ(ds.Tables(0).Rows(0).Item("ID_Ort_FFH_Land"), ""))
      Bemerkungen = CStr(NZ(ds.Tables(0).Rows(0).Item("Bemerkung"), ""))

      ' TK-25-Blattnummer is always written, and it is empty when MTB is NULL.
      WriteXMLElement(_XMLobj, "TK-25-Blattnummer", CStr(NZ(ds.Tables(0).Rows(0).Item("MTB"), "")))

      ' --- ID -----------------------------------------------------------------------
      If ID > 0 Then WriteXMLElement(_XMLobj, "ID", ID)

      ' --- Geometrie ----------------------------------------------------------------
      If Not yWGS84 = 0 Then WriteXMLElement(_XMLobj, "GK-Rechtswert", xWGS84)
      ' The place-level editor element after the GK values is always written empty; the names go
      ' into each year's Jahresdaten instead.
      If Not xWGS84 = 0 Then WriteXMLElement(_XMLobj, "GK-Hochwert", yWGS84)

      ' --- Bearbeiter ---------------------------------------------------------------
      WriteXMLElement(_XMLobj, "Bearbeiter-Bearbeiterin", "")

      ' --- Lage ---------------------------------------------------------------------
      Dim Lage As Object = NZ(ds.Tables(0).Rows(0).Item("ID_LageFFHGebiet"), "0")

      ' Lage is written only for the values 1, 2 and 3. A NULL becomes "0" and writes no Lage
      ' element.
      Select Case Lage
        Case "1"
          WriteXMLElement(_XMLobj, "Lage", "1")       ' -- FFH-Gebiet vollständig

        Case "2"
          WriteXMLElement(_XMLobj, "Lage", "2")       ' -- teilweise zugehörig bzw. wenig abweichend

        Case "3"
          WriteXMLElement(_XMLobj, "Lage", "3")       ' -- außerhalb des FFH-Gebiets

      End Select

      WriteXMLElement(_XMLobj, "Lagebeschreibung", CStr(NZ(ds.Tables(0).Rows(0).Item("Lagebeschreibung"), "")))

      ' --- Welche Jahre enthalten bewertete Daten in tblFFHBewertung ----------------
      SQL.Clear()
      ' Selects the distinct years of the reporting period that have assessed rows for this place
      ' (Bewertung not NULL, Flag_Zeitraum 0, ID_Projekt 1). A year is kept only if
      ' Has_Jahresdaten finds both overall and single assessments of the species.
      SQL.Append("SELECT DISTINCT(Jahr) AS Jahr FROM tblFFHBewertung ")
      SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
      SQL.Append("WHERE GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      SQL.Append("ID_Projekt=1 AND Jahr IN (" & _App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Properties.Year) & ") AND Flag_Zeitraum=0 AND NOT Bewertung IS NULL")
      ds = _App.Database.GetDataset(SQL.ToString)

      JahreListe.Clear()
      If ds.Tables(0).Rows.Count > 0 Then
        For Each rowJahr As DataRow In ds.Tables(0).Rows
          If Has_Jahresdaten(GUID_Ort, CInt(NZ(rowJahr.Item("Jahr"), 0))) Then
            JahreListe.Add(CInt(NZ(rowJahr.Item("Jahr"), 0)))
          End If
        Next
      End If

      ' --- Jahresdaten --------------------------------------------------------------
      If JahreListe.Count > 0 Then
        ' ListeJahresdaten is written only when at least one year qualifies. A failing year stops
        ' the loop, but the element is still closed before False is returned.
        _XMLobj.WriteStartElement("ListeJahresdaten")
        For Each Jahr In JahreListe
          ' LandID and the place remark are passed unchanged into every year's element.
          Ok = Ok And Add_Jahresdaten(GUID_Ort, Jahr, Flaeche, LandID, Bemerkungen)
          If Not Ok Then Exit For
        Next
        _XMLobj.WriteEndElement()
      End If

      ' --- Bei Erlöschenden Flächen ---
      If FehlerstatusAlt Then
        ' The loss details follow the yearly data. They are written only for extinct places, and
        ' may be empty.
        WriteXMLElement(_XMLobj, "Verlustzeitpunkt", Tuexdatum)
        WriteXMLElement(_XMLobj, "Ersatzflaeche", Faechennummer)
        WriteXMLElement(_XMLobj, "Ersatzzeitpunkt", Faechenwechselzeitpunkt)
        WriteXMLElement(_XMLobj, "ErloschenGrund", Erloschen_Grund)
      End If

      ' Closes Untersuchungsflaeche even when a year failed, so the outer list element is closed
      ' in the right order.
      _XMLobj.WriteEndElement()

      Return Ok

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Prüft, ob Gesamtbewertungen vorhanden sind.
  ''' </summary>
  ''' <param name="GUID_Ort">GUID der zu exportierende Fläche</param>
  ''' <param name="Jahr">Jahr für das die Daten gehoben werden sollen</param>
  ''' <returns>True/False</returns>
  ''' --------------------------------------------------------------------------------
  Private Function Has_Gesamtbewertungen(ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean

    ' True when at least one assessment row of the species exists for this place and year with
    ' Flag_Zeitraum 0 in KBS groups e1, e2 or e3. These are the same rows Add_Jahresdaten reads
    ' for its ABC block. A failing query is logged and treated as False, which drops the year.
    Dim SQL As New StringBuilder

    Try

      ' --- Nur die Gesamtbewertungen ---
      SQL.Clear()
      SQL.Append("SELECT * FROM tblFFHBewertung ")
      SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      SQL.Append("ID_Art=" & Properties.ID_Art & " AND Jahr=" & Jahr & " AND Flag_Zeitraum=0 AND ")
      SQL.Append("ID_KBS IN (")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e1) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e2) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e3))
      SQL.Append(")")
      Dim ds As DataSet = _App.Database.GetDataset(SQL.ToString)

      If ds.Tables(0).Rows.Count > 0 Then Return True

      Return False

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Prüft, ob Einzelbewertungen vorhanden sind.
  ''' </summary>
  ''' <param name="GUID_Ort">GUID der zu exportierende Fläche</param>
  ''' <param name="Jahr">Jahr für das die Daten gehoben werden sollen</param>
  ''' <returns>True/False</returns>
  ''' --------------------------------------------------------------------------------
  Private Function Has_Einzelbewertungen(ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean

    ' Uses the same filter as Add_Einzelbewertungen, so a year passes only if that method will
    ' find at least one mapped single criterion outside groups e1 to e6. The ORDER BY has no
    ' effect on the result here.
    Dim SQL As New StringBuilder

    Try

      ' --- Einzelbewertungen
      SQL.Clear()
      SQL.Append("SELECT tblFFHBewertung.*, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.ID_DataType AS ID_DataType FROM tblFFHBewertung ")
      SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
      SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      SQL.Append("tblFFHBewertung.ID_Art=" & Properties.ID_Art & " AND tblFFHBewertung.Jahr=" & Jahr & " AND tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHKBS.ID_Mapping > 0 AND ")
      SQL.Append("tblFFHBewertung.ID_KBS NOT IN (")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e1) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e2) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e3) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e4) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e6) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e5))
      SQL.Append(") ORDER BY tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort")
      Dim ds As DataSet = _App.Database.GetDataset(SQL.ToString)

      If ds.Tables(0).Rows.Count > 0 Then Return True

      Return False

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

  Private Function Has_Jahresdaten(ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean

    ' A year qualifies only if it has both overall and single assessments. The overall check runs
    ' first, and the second query is skipped when that check fails.
    Try

      If Not Has_Gesamtbewertungen(GUID_Ort, Jahr) Then Return False
      If Not Has_Einzelbewertungen(GUID_Ort, Jahr) Then Return False

      Return True

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Exportiert die Jahresdaten
  ''' </summary>
  ''' <param name="GUID_Ort">GUID der zu exportierende Fläche</param>
  ''' <param name="Jahr">Jahr für das die Daten gehoben werden sollen</param>
  ''' <returns>True/False</returns>
  ''' --------------------------------------------------------------------------------
  Private Function Add_Jahresdaten(ByVal GUID_Ort As String, _
                                   ByVal Jahr As Integer, _
                                   Optional ByVal Habitatgroesse As Integer = 0, _
                                   Optional ByVal LandID As String = "", _
                                   Optional ByVal Bemerkungen As String = "") As Boolean

    ' Writes one Jahresdaten element in a fixed order: year with period number, surveyors,
    ' editors, optional habitat size, LandID, ABC assessments, remark, survey dates and single
    ' values.
    Dim Ok As Boolean = True
    Dim SQL As New StringBuilder
    Dim ds As DataSet

    Dim PopABC As Integer = 0
    Dim PopABC_Grund As String = ""
    Dim HabABC As Integer = 0
    Dim HabABC_Grund As String = ""
    Dim BeeABC As Integer = 0
    Dim BeeABC_Grund As String = ""

    Try

      _XMLobj.WriteStartElement("Jahresdaten")

      ' --- Kartierjahr --------------------------------------------------------------
      _XMLobj.WriteStartElement("Kartierungsjahr")
      WriteXMLElement(_XMLobj, "Jahr", Jahr)
      WriteXMLElement(_XMLobj, "Berichtszeitraum", _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr))
      _XMLobj.WriteEndElement()

      ' --- Kartierer ----------------------------------------------------------------
      SQL.Clear()
      ' Each observer's name is looked up separately in tblBeobachter, and the names are joined
      ' with comma and space. The separator is added only after non-empty text, so an empty first
      ' name leaves no leading comma.
      For Each tmpKartierer As String In GetKartierer(GUID_Ort, Jahr)
        If Not SQL.Length = 0 Then SQL.Append(", ")
        SQL.Append(CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(tmpKartierer, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")))
      Next
      ' The surveyor text is cut to 30 characters, possibly in the middle of a name. For example,
      ' names of 18 and 16 characters joined with ", " make 36 characters, and the last 6 are
      ' dropped. The editor list below is not cut.
      If SQL.Length > 30 Then SQL.Length = 30
      WriteXMLElement(_XMLobj, "Kartierer-Kartiererin", SQL.ToString)

      ' --- Bearbeiter ---------------------------------------------------------------
      SQL.Clear()
      For Each tmpBearbeiter As String In GetBearbeiter(GUID_Ort, Jahr)
        If Not SQL.Length = 0 Then SQL.Append(", ")
        SQL.Append(CStr(NZ(_App.NetObjects.Access.DLookup(_App.Database.OLEDBConnection, "Beobachter", "tblBeobachter", "GUID_Beobachter=" & FormatGUID(tmpBearbeiter, _App.Database.OLEDBConnection, ",", True), _App.Database.CommandTimeOut, _App.Database.OLEDBTransaction, True), "")))
      Next
      WriteXMLElement(_XMLobj, "Bearbeiter-Bearbeiterin", SQL.ToString)

      ' --- Flächengröße -------------------------------------------------------------
      If Habitatgroesse > 0 Then WriteXMLElement(_XMLobj, "Habitatgroesse", Habitatgroesse)

      ' --- LandID -------------------------------------------------------------------
      WriteXMLElement(_XMLobj, "LandID", LandID)

      ' --- ABC-Bewertungen ----------------------------------------------------------

      SQL.Clear()
      ' Reads the overall assessment rows of groups e1, e2 and e3, which supply the population,
      ' habitat and impairment grades.
      SQL.Append("SELECT * FROM tblFFHBewertung ")
      SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      SQL.Append("ID_Art=" & Properties.ID_Art & " AND Jahr=" & Jahr & " AND Flag_Zeitraum=0 AND ")
      SQL.Append("ID_KBS IN (")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e1) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e2) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e3))
      SQL.Append(")")
      ds = _App.Database.GetDataset(SQL.ToString)

      If ds.Tables(0).Rows.Count > 0 Then

        PopABC = 0
        PopABC_Grund = ""
        HabABC = 0
        HabABC_Grund = ""
        BeeABC = 0
        BeeABC_Grund = ""

        ' For each group the last matching row wins. A group without a row keeps grade 0 and an
        ' empty reason, and that grade is still written through GetFFHBewertungText(0).
        For Each rowBewertung As DataRow In ds.Tables(0).Rows

          If NZ(rowBewertung.Item("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e1) Then
            PopABC = CInt(NZ(rowBewertung.Item("Bewertung"), 0))
            PopABC_Grund = CStr(NZ(rowBewertung.Item("Wert"), ""))
          End If
          If NZ(rowBewertung.Item("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e2) Then
            HabABC = CInt(NZ(rowBewertung.Item("Bewertung"), 0))
            HabABC_Grund = CStr(NZ(rowBewertung.Item("Wert"), ""))
          End If
          If NZ(rowBewertung.Item("ID_KBS"), 0) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e3) Then
            BeeABC = CInt(NZ(rowBewertung.Item("Bewertung"), 0))
            BeeABC_Grund = CStr(NZ(rowBewertung.Item("Wert"), ""))
          End If

        Next

        ' The ABC block is written whenever at least one of the three groups has a row.
        _XMLobj.WriteStartElement("ABC_Bewertungen")
        WriteXMLElement(_XMLobj, "Pop_ABC", _App.NetObjects.Functions.GetFFHBewertungText(PopABC))
        WriteXMLElement(_XMLobj, "Pop_ABC_Grund", PopABC_Grund)
        WriteXMLElement(_XMLobj, "Habitat_ABC", _App.NetObjects.Functions.GetFFHBewertungText(HabABC))
        WriteXMLElement(_XMLobj, "Habitat_ABC_Grund", HabABC_Grund)
        WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC", _App.NetObjects.Functions.GetFFHBewertungText(BeeABC))
        WriteXMLElement(_XMLobj, "Beeintraechtigungen_ABC_Grund", BeeABC_Grund)
        _XMLobj.WriteEndElement()

      End If

      ' --- Bemerkungen --------------------------------------------------------------
      WriteXMLElement(_XMLobj, "Bemerkungen", Bemerkungen)

      ' Enthält der Standort Gesamtbewertungen, Einzelbewertungen und Kartierdaten
      If Ok Then Ok = Ok And Add_Kartierdaten(GUID_Ort, Jahr)
      ' Single values are written only if the survey dates were written successfully. On failure
      ' Ok stays False, but Jahresdaten is still closed below.
      If Ok Then Ok = Ok And Add_Einzelbewertungen(GUID_Ort, Jahr)

      _XMLobj.WriteEndElement()

      Return Ok

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Exportiert die Liste der Kartierdaten des Ortes unabhängig ob aktiviert
  ''' </summary>
  ''' <param name="GUID_Ort">GUID der zu exportierende Fläche</param>
  ''' <param name="Jahr">Jahr für das die Kartierdaten gehoben werden sollen</param>
  ''' <returns>True/False</returns>
  ''' --------------------------------------------------------------------------------
  Private Function Add_Kartierdaten(ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean

    ' Gathers survey dates from two sources into one sorted set. The first is survey data for the
    ' species at this place or its child geometries in the given year. The second is timeline
    ' entries of type 860 for the same geometries, with dates in that year.
    Dim SQL As New StringBuilder
    Dim ds As DataSet
    ' The keys are yyyy-MM-dd strings, so their sorted order is also date order. Two records on
    ' the same day collapse into one entry, even if their times differ.
    Dim lstDaten As New SortedList(Of String, String)

    Try

      SQL.Clear()
      SQL.Append("SELECT DISTINCT(tblDaten.Datum) AS Datum FROM tblDaten ")
      SQL.Append("INNER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")
      SQL.Append("WHERE (tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR " & _
                 "tblGeometrie.GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND ")
      SQL.Append("(ID_Art=" & Properties.ID_Art & " OR " & _
                 "ID_Art_Negativnachweis=" & Properties.ID_Art & " OR " & _
                 "ID_Art_NichtKartiert=" & Properties.ID_Art & ") AND " & _
                 "Jahr=" & Jahr & " ")
      SQL.Append("ORDER BY Datum")
      ds = _App.Database.GetDataset(SQL.ToString)
      If ds.Tables(0).Rows.Count > 0 Then
        For Each row As DataRow In ds.Tables(0).Rows
          ' Values that are not dates are skipped; IsDate checks each value before CDate converts
          ' it.
          If Not IsDate(NZ(row("Datum"), "")) Then Continue For
          If lstDaten.ContainsKey(CDate(NZ(row("Datum"), "")).ToString("yyyy-MM-dd")) Then Continue For
          lstDaten.Add(CDate(NZ(row("Datum"), "")).ToString("yyyy-MM-dd"), CDate(NZ(row("Datum"), "")).ToString("yyyy-MM-dd"))
        Next
      End If

      SQL.Clear()
      SQL.Append("SELECT DISTINCT(tblGeometrieTimeLine.Datum) AS Datum FROM tblGeometrieTimeLine ")
      SQL.Append("INNER JOIN tblGeometrie ON tblGeometrieTimeLine.GUID_Ort=tblGeometrie.GUID_Ort ")
      SQL.Append("WHERE (tblGeometrie.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " OR " & _
                 "tblGeometrie.GUID_Parent=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & ") AND ")
      SQL.Append("ID_TimeLineTyp=860 ")
      SQL.Append("ORDER BY Datum")
      ds = _App.Database.GetDataset(SQL.ToString)
      If ds.Tables(0).Rows.Count > 0 Then
        For Each row As DataRow In ds.Tables(0).Rows
          If Not IsDate(NZ(row("Datum"), "")) Then Continue For
          If lstDaten.ContainsKey(CDate(NZ(row("Datum"), "")).ToString("yyyy-MM-dd")) Then Continue For
          ' The timeline query has no year condition, so the year is checked here. The survey-data
          ' query above filters the year in SQL instead.
          If Not CDate(NZ(row("Datum"), "")).Year = Jahr Then Continue For
          lstDaten.Add(CDate(NZ(row("Datum"), "")).ToString("yyyy-MM-dd"), CDate(NZ(row("Datum"), "")).ToString("yyyy-MM-dd"))
        Next
      End If

      ' The list element is written even when no date was found; it then stays empty.
      _XMLobj.WriteStartElement("ListeKartierdatum")

      For Each tmpDatum As String In lstDaten.Keys
        _XMLobj.WriteStartElement("Kartierdatum")
        WriteXMLElement(_XMLobj, "Datum", tmpDatum)
        ' The period number is derived from Jahr, so it is the same for every date of this year.
        WriteXMLElement(_XMLobj, "Berichtszeitraum", _App.NetObjects.Functions.GetFFHDataPeriodNumber(Jahr))
        _XMLobj.WriteEndElement()
      Next

      _XMLobj.WriteEndElement()

      Return True

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

  ''' --------------------------------------------------------------------------------
  ''' <summary>
  '''   Exportiert die Einzelbewertungen.
  ''' </summary>
  ''' <param name="GUID_Ort">GUID der zu exportierende Fläche</param>
  ''' <param name="Jahr">Jahr für das die Daten gehoben werden sollen</param>
  ''' <returns>True/False</returns>
  ''' --------------------------------------------------------------------------------
  Private Function Add_Einzelbewertungen(ByVal GUID_Ort As String, ByVal Jahr As Integer) As Boolean

    Dim SQL As New StringBuilder

    Try

      SQL.Clear()
      SQL.Append("SELECT tblFFHBewertung.*, tblFFHKBS.ID_Mapping AS ID_Mapping, tblFFHKBS.ID_DataType AS ID_DataType FROM tblFFHBewertung ")
      SQL.Append("INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS = tblFFHKBS.ID_KBS ")
      SQL.Append("WHERE tblFFHBewertung.GUID_Ort=" & FormatGUID(GUID_Ort, _App.Database.OLEDBConnection, ",", True) & " AND ")
      SQL.Append("tblFFHBewertung.ID_Art=" & Properties.ID_Art & " AND tblFFHBewertung.Jahr=" & Jahr & " AND tblFFHBewertung.Flag_Zeitraum=0 AND tblFFHKBS.ID_Mapping > 0 AND ")
      SQL.Append("tblFFHBewertung.ID_KBS NOT IN (")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e1) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e2) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e3) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e4) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e6) & ",")
      SQL.Append(_App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.e5))
      SQL.Append(") ORDER BY tblFFHKBS.ID_KBSGruppe, tblFFHKBS.ID_Sort")
      Dim ds As DataSet = _App.Database.GetDataset(SQL.ToString)

      ' Without single assessments nothing is written and True is returned, so a year without
      ' ListeWerte does not abort the export.
      If ds.Tables(0).Rows.Count = 0 Then Return True

      _XMLobj.WriteStartElement("ListeWerte")

      ' --- Exportiere die Einzelbewertungen
      If ds.Tables(0).Rows.Count > 0 Then

        Dim Bewertung As Integer = 0
        Dim Wert As String = ""
        Dim listIDKBS As New List(Of Integer)

        ' Rows arrive ordered by KBS group and then sort position. Only the first written row for
        ' each ID_Mapping is kept, so this order decides which criterion row represents a shared
        ' mapping.
        For Each rowProbe As DataRow In ds.Tables(0).Rows

          ' --- Wenn noch keine gutachterliche Bewertung vergeben wurde, den automatischen Wert übernehmen ---
          Bewertung = CInt(NZ(rowProbe.Item("Bewertung_Gutachterlich"), 0))
          ' The expert grade overrides the automatic one, and 0 means none was given. Example:
          ' expert 0 and automatic 2 gives 2. Expert 3 and automatic 2 gives 3, while AutoWert
          ' still shows 2.
          If Bewertung = 0 Then Bewertung = CInt(NZ(rowProbe.Item("Bewertung"), 0))

          ' --- Bereitet den Credo vor ---
          Select Case CType(CInt(NZ(rowProbe.Item("ID_DataType"), 0)), NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eFFHDataType)
            ' The parameter value comes from the column that matches the criterion's data type.
            ' Prozent is read from Wert_Double like Double, and KM and unknown types give no
            ' value.
            Case clsEnums.eFFHDataType.Long : Wert = CStr(NZ(rowProbe.Item("Wert_Long"), ""))
            Case clsEnums.eFFHDataType.Double : Wert = CStr(NZ(rowProbe.Item("Wert_Double"), ""))
            Case clsEnums.eFFHDataType.Prozent : Wert = CStr(NZ(rowProbe.Item("Wert_Double"), ""))
            Case clsEnums.eFFHDataType.KM : Wert = ""
            Case clsEnums.eFFHDataType.String : Wert = CStr(NZ(rowProbe.Item("Wert_String"), ""))
            Case Else
              Wert = ""
          End Select

          ' The builder is reused here only to test for emptiness. It holds the trimmed value,
          ' both grade texts and the reason; if all of them are empty, the row is skipped.
          SQL.Clear()
          SQL.Append(Wert.Trim)
          SQL.Append(_App.NetObjects.Functions.GetFFHBewertungText(Bewertung).Trim)
          SQL.Append(_App.NetObjects.Functions.GetFFHBewertungText(CInt(NZ(rowProbe.Item("Bewertung"), 0))).Trim)
          SQL.Append(NZ(rowProbe.Item("Wert"), "").ToString.Trim)

          ' -- Wird der Kriterium nicht bewertet dann den Kriterium nicht exportieren
          If SQL.Length = 0 Then Continue For

          ' -- Wird für den Kriterium bereits ein Eintrag geschrieben, dann abbrechen
          If listIDKBS.Contains(CInt(NZ(rowProbe.Item("ID_Mapping"), 0))) Then Continue For

          ' A row skipped as empty does not claim its mapping, so a later row with the same
          ' ID_Mapping can still be written.
          _XMLobj.WriteStartElement("Werte")
          WriteXMLElement(_XMLobj, "ParamID", CStr(NZ(rowProbe.Item("ID_Mapping"), "")))
          WriteXMLElement(_XMLobj, "ParamWert", Wert)
          WriteXMLElement(_XMLobj, "Wert", _App.NetObjects.Functions.GetFFHBewertungText(Bewertung))
          ' AutoWert always shows the automatic grade, while Wert above may carry the expert
          ' override.
          WriteXMLElement(_XMLobj, "AutoWert", _App.NetObjects.Functions.GetFFHBewertungText(CInt(NZ(rowProbe.Item("Bewertung"), 0))))
          WriteXMLElement(_XMLobj, "Grund", CStr(NZ(rowProbe.Item("Wert"), "")))
          _XMLobj.WriteEndElement()

          ' -- Merke enthält der Standort Kriterium schon eine Bewertung
          listIDKBS.Add(CInt(NZ(rowProbe.Item("ID_Mapping"), 0)))

        Next
      End If

      ' Closes ListeWerte, which is opened only when rows exist.
      _XMLobj.WriteEndElement()

      Return True

    Catch ex As Exception

      _App.AddErrorLog(ex.Message, cRegistryName, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, 0, 0, "", False)
      Return False
    End Try

  End Function

End Class
