' Collects FFH habitat-type assessment places from the database and groups them by habitat type,
' period end year, federal state and biogeographic region. It then runs the export data check for
' each group and shows every reported error in the grid. The export object is reused across groups
' by clearing and refilling its places and properties. Analysis_Start opens the run, and
' Analysis_Stop closes it on normal completion and on cancellation. CancelRequested is polled once
' per row and once per group.
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports DevExpress.LookAndFeel
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Controls
Imports NORNERIO.MultiBaseCS.Interfaces

Namespace DevEx
Partial Public Class ctlFFHAnalysisLRT
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Declarations"

#End Region

#Region "Properties"

  Public Property GUID_Ort As String
  Public Property CancelRequested As Boolean
  ''' <summary>
  ''' Selects the data period: the flag field and the start and end years in the query are all
  ''' derived from this value.
  ''' </summary>
  Public Property Jahr As Integer
  ''' <summary>
  ''' A value above zero limits the query to one habitat type; zero or less includes all of them.
  ''' </summary>
  Public Property ID_LRT As Integer
  Public Property Bundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
  Public Property BioGeoReg As List(Of String)
  Public Property Application As clsApplication

#End Region

  ''' <summary>
  ''' Runs the check for all matching groups and replaces the grid contents with one row per
  ''' reported error.
  ''' </summary>
  Public Sub DoTool_XML_Erros()

    Dim dt As DataTable
    Dim dc As DataColumn
    Dim dr As DataRow
    Dim sb As New System.Text.StringBuilder
    Dim ds As DataSet
    Dim ExportProperties As clsExport_XML_BFN_Monitoring_LRT_Properties
    Dim Export As clsExport_BFN_Monitoring_LRT
    'Slect alle Fehler
    Dim Err_All As New List(Of clsFunctions.udtCheckFFHItems)

    Dim udtExports As Dictionary(Of String, udtExportData)
    Dim udtExport As udtExportData

    Dim eBioReg As clsEnums.eBioGeogrRegion = Nothing
    Dim eBundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender = Nothing
    Dim dLon As Double
    Dim dLat As Double

    Dim nID_LRT As Integer = 0
    Dim nJahr As Integer = 0 '<- Endjahr des Zeitraums
    Dim sGUID_Ort As String = ""

    ' Both early exits happen before Analysis_Start, so nothing has to be stopped here.
    If _DoWork Then Exit Sub
    If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

    Analysis_Start()
    GridControl.Visible = True
    SankeyDiagramControl.Visible = False
    Me.Refresh()

    ' The left join on location type 12 combined with the NOT NULL test below keeps only places
    ' that have that type. Places flagged as deleted are excluded.
    sb.Append("SELECT DISTINCT tblFFHLRTBewertung.ID_LRT AS ID_LRT, tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84 ")
    sb.Append("FROM tblFFHLRTBewertung ")
    sb.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
    sb.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
    sb.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
    sb.Append("WHERE ")
    sb.Append("tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND ")
    If (ID_LRT > 0) Then
      sb.Append($"tblFFHLRTBewertung.ID_LRT={ID_LRT} AND ")
    End If
    ' A row qualifies if the period flag is set and either its year lies in the period or its
    ' place has detail 87 set to '1'.
    sb.Append($"{_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr)}=1 AND ")
    sb.Append($"(Jahr BETWEEN {_App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr)} AND {_App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr)} OR ")
    ' Wert is compared as text, so the cast target depends on the database: VARCHAR(MAX) on SQL
    ' Server, TEXT on PostgreSQL, no cast otherwise.
    Select Case _App.Database.DBMS
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.MS_SQLServer
        sb.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
      Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.PostgreSQL
        sb.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
      Case Else
        sb.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
    End Select
    ' The leading parenthesis closes the OR group opened before the year range.
    sb.Append(") ORDER BY ID_LRT, ID_Ort_FFH_BfN, Jahr")
    ds = _App.Database.GetDataset(sb.ToString)

    udtExports = New Dictionary(Of String, udtExportData)

    For Each dr In ds.Tables(0).Rows
      If CancelRequested Then Analysis_Stop() : Exit Sub
      Dim s_ID_Ort_FFH_BfN As String = NZ(dr.Item("ID_Ort_FFH_BFN"), "")
      ' The raw ID is normalised first, because the region and state lookups below take it as
      ' input.
      s_ID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(s_ID_Ort_FFH_BfN)
      nID_LRT = NZ(dr.Item("ID_LRT"), 0)
      nJahr = NZ(dr.Item("Jahr"), 0)
      ' Every year is mapped to its period end year, so all years of one period fall into the same
      ' group.
      nJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(nJahr)
      sGUID_Ort = FormatGUID_Std(NZ(dr.Item("GUID_Ort"), "").ToString)
      dLon = NZ(dr.Item("xWGS84"), 0)
      dLat = NZ(dr.Item("yWGS84"), 0)

      'Bioregion und bundesland bestimmen
      eBioReg = _App.NetObjects.Functions.GetFFHBioReg(s_ID_Ort_FFH_BfN)
      eBundesland = _App.NetObjects.Functions.GetBundeslandFromFFHCode(s_ID_Ort_FFH_BfN)
      'Wenn eins nicht gefunden wurde, dann über WGS84-Punkt
      If eBioReg = 0 And (dLon <> 0 Or dLat <> 0) Then
        eBioReg = _App.NetObjects.Functions.GetFFHBioReg(dLon, dLat)
      End If
      If eBundesland = 0 And (dLon <> 0 Or dLat <> 0) Then
        eBundesland = _App.NetObjects.Bundesland.BundeslandFromWGS84Point(New NetTopologySuite.Geometries.Coordinate(dLon, dLat))
      End If

      ' Rows whose region or state stays unresolved are dropped and never reach the check.
      If eBioReg = 0 Or eBundesland = 0 Then Continue For

      ' For example, ID_LRT 5, end year Y, state value 3 and region value 2 give the key
      ' "5-Y-3-2".
      Dim sKey As String = nID_LRT & "-" & nJahr & "-" & eBundesland & "-" & eBioReg
      If Not udtExports.ContainsKey(sKey) Then
        udtExport = New udtExportData
        udtExport.BioGeoReg = eBioReg
        udtExport.Bundesland = eBundesland
        udtExport.ID_LRT = nID_LRT
        udtExport.Jahr = nJahr
        udtExport.GUIDs_Ort = New List(Of String)
        udtExports.Add(sKey, udtExport)
      End If
      udtExports(sKey).GUIDs_Ort.Add(sGUID_Ort)
    Next

    ' The maximum is the group count, so the bar advances one step per checked group.
    ProgressBar.Position = 0 : ProgressBar.Properties.Step = 1 : ProgressBar.Properties.Minimum = 0 : ProgressBar.Properties.Maximum = udtExports.Count

    Export = New clsExport_BFN_Monitoring_LRT(_App)

    For Each udtExport In udtExports.Values
      If CancelRequested Then Analysis_Stop() : Exit Sub

      ' Clearing is required because the same export object carries the previous group's places.
      Export.Places.Clear()
      For Each sGUID_Ort In udtExport.GUIDs_Ort
        Export.Places.Add(sGUID_Ort)
      Next

      ExportProperties = New clsExport_XML_BFN_Monitoring_LRT_Properties
      With ExportProperties
        .BioReg = udtExport.BioGeoReg
        .Bundesland = udtExport.Bundesland
        .ID_LRT = udtExport.ID_LRT
        .Jahr = udtExport.Jahr
        .GUID_Ort = ""
        .Personenkennzeichen = ""
        .IsTestExport = False
      End With

      Export.Properties = ExportProperties
      ' The check fills FFHExportErrors, which is read right afterwards and appended to the
      ' overall list.
      Export.CheckExportData()

      Err_All.AddRange(Export.FFHExportErrors)
      ProgressBar.Position += ProgressBar.Properties.Step
      ProgressBar.Refresh()
      ' Lets the form repaint and process input between groups, which gives CancelRequested a
      ' chance to change.
      System.Windows.Forms.Application.DoEvents()
    Next

    dt = New DataTable()
    dc = New DataColumn("LRT-Code", System.Type.GetType("System.String"))
    dt.Columns.Add(dc)
    dt.Columns.Add(New DataColumn("Name Untersuchungsgebiet", GetType(String)) With {.Caption = "Untersuchungsgebiet"})
    dt.Columns.Add(New DataColumn("UG_Synonyme", GetType(String)) With {.Caption = "Synonyme"})
    dt.Columns.Add(New DataColumn("UG_Kennung_BfN", GetType(String)) With {.Caption = "Kennung BfN"})
    dt.Columns.Add(New DataColumn("UG_Kennung_Land", GetType(String)) With {.Caption = "Kennung Land"})
    dc = New DataColumn("Jahr", Type.GetType("System.Int32"))
    dt.Columns.Add(dc)
    dc = New DataColumn("Kriterium", Type.GetType("System.String"))
    dt.Columns.Add(dc)
    dc = New DataColumn("Fehler", Type.GetType("System.String"))
    dt.Columns.Add(dc)
    dc = New DataColumn("GUID_Ort", Type.GetType("System.String"))
    dt.Columns.Add(dc)
    dc = New DataColumn("ID_LRT", Type.GetType("System.Int32"))
    dt.Columns.Add(dc)

    ' If the error's GUID_Ort is a valid GUID, the area columns are filled from that place.
    ' Otherwise the error's own name and its upper-cased BfN ID are used.
    For Each er In Err_All
      dr = dt.NewRow
      With dr
        If IsGUID(er.GUID_Ort) Then
          UGSpaltenFuellen(dr, UGOrt(er.GUID_Ort))
        Else
          .Item("Name Untersuchungsgebiet") = er.Ortsbezeichnung
          .Item("UG_Kennung_BfN") = er.ID_Ort_FFH_BfN.Trim.ToUpper
        End If
        ' A year of zero or less leaves the cell as DBNull.
        If er.Jahr > 0 Then .Item("Jahr") = er.Jahr
        .Item("Kriterium") = er.Kriterium
        .Item("Fehler") = er.ErrorMessage
        .Item("LRT-Code") = er.LRT_Code
        .Item("GUID_Ort") = er.GUID_Ort
        .Item("ID_LRT") = er.ID_LRT
      End With
      dt.Rows.Add(dr)
    Next

    GridControl.BeginUpdate()
    ' Only on the first run is the grid bound to the master-data table and then unbound again.
    ' Clearing _IsFirstLoad makes this happen once per control.
    If _IsFirstLoad Then
      Dim MasterData = New clsMasterData(_App, clsEnums.eMasterData.FFH_LRT_Tool_Tab)
      GridControl.DataSource = MasterData.Dataset.Tables(0)
      GridControl.DataSource = Nothing
      _IsFirstLoad = False
    End If

    SetGridStyle()
    GridControl.SetDataSource(dt, False, True)
    ' Both columns stay in the table for row lookups but are hidden from the user.
    GridControl.SpalteSichtbar("GUID_Ort") = False
    GridControl.SpalteSichtbar("ID_LRT") = False
    GridControl.EndUpdate(True)
    GridControl.SpaltenbreitenAutomatischAnpassen(400)
    GridControl.Refresh()

    Analysis_Stop()

  End Sub

End Class
End Namespace
