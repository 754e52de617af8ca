' Checks FFH assessment data for export errors and lists them in the grid. One query collects
' assessed places for the current species and data period. The rows are grouped into buckets by
' species, period end year, federal state and biogeographic region, each holding its place GUIDs.
' Each bucket is passed to the BfN monitoring exporter's check, all reported errors are gathered,
' and they are written into a DataTable bound to GridControl. Analysis_Start and Analysis_Stop
' bracket the work, and CancelRequested is polled before every row and bucket.
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS.Core
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.RessourcenFiles
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports NetTopologySuite.Geometries

Namespace DevEx
Partial Public Class ctlFFHAnalysis
    Inherits ctlBase

#Region "Daten prüfen - XML - Fehler"
    Public Sub DoTool_XML_Erros()

        Dim sbSql As New System.Text.StringBuilder
        Dim x As DataSet
        Dim lProperties As clsExport_XML_BFN_Monitoring_Art_Properties
        Dim lArt As clsExport_BFN_Monitoring_Arten
        Dim lListeErrors As New List(Of clsFunctions.udtCheckFFHItems)
        Dim dict As Dictionary(Of String, udtExportData)
        Dim lActBioReg As New eBioGeogrRegion
        Dim lActBundeslaender As New eBundeslaender
        Dim lXCoord As Double
        Dim lYCoord As Double
        Dim lID_Art As Integer = 0
        Dim lJahr As Integer = 0
        Dim lActGUID_Ort As String = ""

        ' These guards return before Analysis_Start, so nothing needs undoing; every exit after
        ' Analysis_Start calls Analysis_Stop.
        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
        Analysis_Start()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        'SQL-Code gerade für Postgres so gehalten. Join mit Geometrieortstypen weil die Bezirksnummern sonst nicht beachtet werden und Komma getrennte Strings
        'extrem problematisch
        'Voraussetzung ist, dass die IDs in tblgeometrieDetails erhalten bleiben.
        sbSql.Append("SELECT DISTINCT tblFFHBewertung.ID_Art AS ID_Art, tblFFHBewertung.GUID_Ort AS GUID_Ort, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84 ")
        sbSql.Append("FROM tblFFHBewertung ")
        sbSql.Append("INNER JOIN tblGeometrie ON tblFFHBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' The join condition ID_Ortstyp=12 together with the NOT ... IS NULL test below keeps only
        ' places that have this location type, so the left join acts as an inner join.
        sbSql.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
        sbSql.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
        sbSql.Append("WHERE ")
        sbSql.Append("tblFFHBewertung.Flag_Zeitraum=0 AND tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND ")
        ' ID_Art and Jahr here are the control's current selection; an ID_Art of 0 or less leaves
        ' all species in.
        If ID_Art > 0 Then sbSql.Append("tblFFHBewertung.ID_Art=" & ID_Art & " AND ")
        sbSql.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 AND ")
        ' The parenthesis opened here closes before ORDER BY. A row passes when its year lies
        ' within the period bounds, or when its place has detail 87 with value '1', whatever its
        ' year.
        sbSql.Append("(Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) & " OR ")
        ' Wert is cast to text for PostgreSQL and MSSQL so it can be compared with the string '1';
        ' other systems compare Wert directly.
        Select Case _App.Database.DBMS
            Case eDBMS.PostgreSQL
                sbSql.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
            Case eDBMS.MSSQL
                sbSql.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case Else
                sbSql.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
        End Select

        sbSql.Append(") ORDER BY ID_Art, ID_Ort_FFH_BfN, Jahr")

        x = _App.Database.GetDataset(sbSql.ToString)

        dict = New Dictionary(Of String, udtExportData)
        For Each r As DataRow In x.Tables(0).Rows
            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If

            ' DataRow column lookup ignores case, so this matches the ID_Ort_FFH_BfN alias.
            Dim lActID_Ort_FFH_BfN As String = CStr(NZ(r("ID_Ort_FFH_BFN"), ""))

            lActID_Ort_FFH_BfN = _App.NetObjects.Functions.GetFFHIDOrtBfN(lActID_Ort_FFH_BfN)

            lID_Art = CInt(NZ(r("ID_Art"), 0))
            lJahr = CInt(NZ(r("Jahr"), 0))
            ' Each year is replaced by its period's end year, so rows from different years of one
            ' period fall into the same bucket.
            lJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(lJahr)
            lActGUID_Ort = FormatGUID_Std(NZ(r("GUID_Ort"), "").ToString)
            lXCoord = CDbl(NZ(r("xWGS84"), 0))
            lYCoord = CDbl(NZ(r("yWGS84"), 0))

            lActBioReg = _App.NetObjects.Functions.GetFFHBioReg(lActID_Ort_FFH_BfN)
            lActBundeslaender = _App.NetObjects.Functions.GetBundeslandFromFFHCode(lActID_Ort_FFH_BfN)
            ' Region and state come first from the BfN place code. Only if that gives 0 and a
            ' coordinate is nonzero are they taken from the WGS84 point, with x as the first
            ' coordinate. Rows still missing either value are skipped.
            If lActBioReg = 0 And (lXCoord <> 0 Or lYCoord <> 0) Then lActBioReg = _App.NetObjects.Functions.GetFFHBioReg(lXCoord, lYCoord)
            If lActBundeslaender = 0 And (lXCoord <> 0 Or lYCoord <> 0) Then lActBundeslaender = _App.NetObjects.Bundesland.BundeslandFromWGS84Point(New Coordinate(lXCoord, lYCoord))
            If lActBioReg = 0 Or lActBundeslaender = 0 Then
                Continue For
            End If


            ' Rows with the same species, state and region in, say, two years of one period share
            ' one key. Because the query is DISTINCT per year, such a place is added once for each
            ' of its years.
            Dim key = lID_Art & "-" & lJahr & "-" & lActBundeslaender & "-" & lActBioReg
            If Not dict.ContainsKey(key) Then
                'Not Yet there
                Dim c As New udtExportData
                c.BioGeoReg = lActBioReg
                c.Bundesland = lActBundeslaender
                c.ID_Art = lID_Art
                c.Jahr = lJahr
                c.GUIDs_Ort = New List(Of String)
                dict.Add(key, c)
            End If
            dict(key).GUIDs_Ort.Add(lActGUID_Ort)

        Next


        ProgressBar.Position = 0
        ProgressBar.Properties.Step = 1
        ProgressBar.Properties.Minimum = 0
        ' The bar advances one step per bucket, so its maximum is the bucket count.
        ProgressBar.Properties.Maximum = dict.Count

        ' A single exporter is reused for all buckets. Its Places list is cleared and its
        ' Properties replaced each time, so no bucket inherits places from the previous one.
        lArt = New clsExport_BFN_Monitoring_Arten(_App)

        For Each v In dict
            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If

            lArt.Places.Clear()
            For Each lActGUID_Ort In v.Value.GUIDs_Ort
                lArt.Places.Add(lActGUID_Ort)
            Next

            lProperties = New clsExport_XML_BFN_Monitoring_Art_Properties
            With lProperties
                .BioReg = v.Value.BioGeoReg
                .Bundesland = v.Value.Bundesland
                .ID_Art = v.Value.ID_Art
                .Jahr = v.Value.Jahr
                .GUID_Ort = ""
                .Personenkennzeichen = ""
                .IsTestExport = False
            End With
            lArt.Properties = lProperties
            lArt.CheckExportData() 'Export gleich prüfen

            ' Errors are appended in bucket order; the grid shows them in this order.
            lListeErrors.AddRange(lArt.FFHExportErrors) 'Alle Fehler aufsammeln

            ProgressBar.Position += ProgressBar.Properties.Step
            ProgressBar.Refresh()
            ' DoEvents processes pending UI messages between buckets, so the progress bar repaints
            ' and a cancel request can be picked up.
            System.Windows.Forms.Application.DoEvents()
        Next


        ' GUID_Ort and ID_Art are filled in but hidden after binding; the other columns are the
        ' visible report.
        Dim dtb As New DataTable
        Dim cl As DataColumn
        Dim r1 As DataRow

        cl = New DataColumn("Art-Code", Type.GetType("System.String"))
        dtb.Columns.Add(cl)

        dtb.Columns.Add(New DataColumn("Name Untersuchungsgebiet", GetType(String)) With {.Caption = "Untersuchungsgebiet"})

        dtb.Columns.Add(New DataColumn("UG_Synonyme", GetType(String)) With {.Caption = "Synonyme"})
        dtb.Columns.Add(New DataColumn("UG_Kennung_BfN", GetType(String)) With {.Caption = "Kennung BfN"})
        dtb.Columns.Add(New DataColumn("UG_Kennung_Land", GetType(String)) With {.Caption = "Kennung Land"})

        cl = New DataColumn("Jahr", Type.GetType("System.Int32"))
        dtb.Columns.Add(cl)

        cl = New DataColumn("Kriterium", Type.GetType("System.String"))
        dtb.Columns.Add(cl)

        cl = New DataColumn("Fehler", Type.GetType("System.String"))
        dtb.Columns.Add(cl)

        cl = New DataColumn("GUID_Ort", Type.GetType("System.String"))
        dtb.Columns.Add(cl)

        cl = New DataColumn("ID_Art", Type.GetType("System.Int32"))
        dtb.Columns.Add(cl)

        For Each e In lListeErrors
            r1 = dtb.NewRow
            With r1

                ' With a valid GUID, the study-area columns are filled from the place record.
                ' Otherwise only the name and the trimmed, upper-cased BfN code are set, and the
                ' synonym and state-code cells stay empty.
                If IsGUID(e.GUID_Ort) Then
                    UGSpaltenFuellen(r1, UGOrt(e.GUID_Ort))
                Else
                    .Item("Name Untersuchungsgebiet") = e.Ortsbezeichnung
                    .Item("UG_Kennung_BfN") = e.ID_Ort_FFH_BfN.Trim.ToUpper
                End If


                ' A year of 0 or less leaves the Jahr cell DBNull instead of storing 0.
                If e.Jahr > 0 Then .Item("Jahr") = e.Jahr
                .Item("Kriterium") = e.Kriterium
                .Item("Fehler") = e.ErrorMessage
                .Item("Art-Code") = e.Art_Code
                .Item("GUID_Ort") = e.GUID_Ort
                .Item("ID_Art") = e.ID_Art


            End With
            dtb.Rows.Add(r1)
        Next

        GridControl.BeginUpdate()

        ' On the first run only, a master-data table is bound and unbound before the real data.
        ' _IsFirstLoad is then cleared so this is not repeated.
        If _IsFirstLoad Then
            Dim lData As New clsMasterData(_App, clsEnums.eMasterData.FFHHauptlebensraumtypen)
            GridControl.DataSource = lData.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        SetGridStyle()

        ' BeginUpdate above and EndUpdate below enclose the restyling, rebinding and column
        ' hiding.
        GridControl.SetDataSource(dtb, False, True)

        GridControl.SpalteSichtbar("GUID_Ort") = False
        GridControl.SpalteSichtbar("ID_Art") = False
        GridControl.EndUpdate(True)
        ' Column widths are fitted after EndUpdate, so they are measured on the newly bound error
        ' rows.
        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()
        Analysis_Stop()
    End Sub

#End Region

End Class
End Namespace
