' Collects the places with LRT assessments for the selected data period and groups them by LRT,
' period end year, federal state and biogeographic region. It then runs the BfN monitoring export
' check once per group and shows every reported check error in the grid. The SQL result feeds
' dictExportData, whose groups are passed one by one to a single reused
' clsExport_BFN_Monitoring_LRT; the FFHExportErrors of each group are collected into lstErrors,
' which becomes the grid's DataTable. Every exit after Analysis_Start, whether by cancel or normal
' end, goes through Analysis_Stop.
Imports DevExpress.XtraCharts
Imports NetTopologySuite.Geometries
Imports Syncfusion.Grouping

Partial Public Class ctlFFHAnalysisLRT
    Inherits System.Windows.Forms.UserControl

#Region "Private Declarations"

#End Region

#Region "Funktions- und Private Prozeduren"

    Public Sub DoTool_XML_Erros()
        Dim dr As DataRow
        Dim DT As DataTable
        Dim col As DataColumn
        Dim sbSQL As New System.Text.StringBuilder
        Dim DS As DataSet
        Dim xml_prop As NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_LRT_Properties
        Dim XML As NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_LRT

        Dim lstErrors As New List(Of NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems)

        Dim dictExportData As Dictionary(Of String, udtExportData)
        Dim udtExport As udtExportData

        Dim eBiogeogrRegion As NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBioGeogrRegion
        Dim eBundesland As NORNERIO.Standard.BaseClasses.Enums.eBundeslaender
        Dim dblXWGS84, dblYWGS84 As Double
        Dim sIDOrt As String
        Dim iID_LRT, iJahr As Integer
        Dim sGUID_Ort As String
        Dim sCode As String

        ' These guards return before Analysis_Start, so no Analysis_Stop call is needed on these
        ' paths.
        If _DoWork = True Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Call Analysis_Start()
        GridControl.Visible = True
        SankeyDiagramControl.Visible = False
        Me.Refresh()

        ' Liste der zu exportierenden Daten erstellen
        sbSQL.Append("SELECT DISTINCT tblFFHLRTBewertung.ID_LRT AS ID_LRT, tblFFHLRTBewertung.GUID_Ort AS GUID_Ort, tblGeometrie.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, Jahr AS Jahr, tblGeometrie.xWGS84 AS xWGS84, tblGeometrie.yWGS84 AS yWGS84 ")
        sbSQL.Append("FROM tblFFHLRTBewertung ")
        sbSQL.Append("INNER JOIN tblGeometrie ON tblFFHLRTBewertung.GUID_Ort = tblGeometrie.GUID_Ort ")
        ' The ID_Ortstyp=12 join, together with the NOT ... IS NULL test in the WHERE clause,
        ' keeps only places that have that place type, like an inner join.
        sbSQL.Append("LEFT OUTER JOIN tblGeometrieOrtstypen ON tblGeometrie.GUID_Ort=tblGeometrieOrtstypen.GUID_Ort AND tblGeometrieOrtstypen.ID_Ortstyp=12 ")
        sbSQL.Append("LEFT OUTER JOIN tblGeometrieDetails ON tblGeometrie.GUID_Ort=tblGeometrieDetails.GUID_Ort AND tblGeometrieDetails.ID_Zusatzinfo=42 ")
        sbSQL.Append("WHERE ")
        sbSQL.Append("tblGeometrie.Flag_Deleted=0 AND NOT tblGeometrieOrtstypen.GUID_Ort IS NULL AND ")
        ' A value of zero or less for ID_LRT means no LRT filter, so every LRT is included.
        If ID_LRT > 0 Then sbSQL.Append("tblFFHLRTBewertung.ID_LRT=" & ID_LRT & " AND ")
        ' The period flag field must be 1. The parenthesis opened on the next line ORs two tests
        ' and is closed on the final append: a row passes if its year lies within the period, or
        ' if its place has detail 87 with value '1'.
        sbSQL.Append(_App.NetObjects.Functions.GetFFHDataPeriodNumberFlagField(Jahr) & "=1 AND ")
        sbSQL.Append("(Jahr BETWEEN " & _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(Jahr) & " AND " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(Jahr) & " OR ")

        ' Only the cast of Wert differs between SQL dialects; other DBMS compare Wert directly
        ' with '1'.
        Select Case _App.Database.DBMS
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eSQLServer
                sbSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS VARCHAR(MAX))='1')")
            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                sbSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND CAST(Wert AS TEXT)='1')")
            Case Else
                sbSQL.Append("tblGeometrie.GUID_Ort IN (SELECT DISTINCT GUID_Ort FROM tblGeometrieDetails WHERE tblGeometrieDetails.ID_Zusatzinfo=87 AND Wert='1')")
        End Select
        sbSQL.Append(") ORDER BY ID_LRT, ID_Ort_FFH_BfN, Jahr")


        DS = _App.Database.GetDataset(sbSQL.ToString)

        dictExportData = New Dictionary(Of String, udtExportData)
        For Each dr In DS.Tables(0).Rows
            ' Cancellation is checked once per row, so a long query result can still be aborted.
            If CancelRequested = True Then
                Call Analysis_Stop()
                Exit Sub
            End If

            sIDOrt = CStr(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_Ort_FFH_BFN"), ""))
            ' The raw site ID is passed through GetFFHIDOrtBfN before it is used for the region
            ' and state lookups.
            sIDOrt = _App.NetObjects.Functions.GetFFHIDOrtBfN(sIDOrt)

            iID_LRT = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("ID_LRT"), 0))
            iJahr = CInt(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("Jahr"), 0))
            ' The year is replaced by its period end year. All assessments of one period therefore
            ' share a group key.
            iJahr = _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(iJahr)
            sGUID_Ort = NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID_Std(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("GUID_Ort"), "").ToString)

            dblXWGS84 = CDbl(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("xWGS84"), 0))
            dblYWGS84 = CDbl(NORNERIO.Standard.Components.clsGlobalFunctions.NZ(dr("yWGS84"), 0))

            eBiogeogrRegion = _App.NetObjects.Functions.GetFFHBioReg(sIDOrt)
            eBundesland = _App.NetObjects.Functions.GetBundeslandFromFFHCode(sIDOrt)

            ' The site code is the first source. Coordinates are the fallback only when at least
            ' one of them is nonzero, so (0,0) counts as missing.
            If eBiogeogrRegion = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBioGeogrRegion.Nicht_Erkannt And (dblXWGS84 <> 0 Or dblYWGS84 <> 0) Then
                eBiogeogrRegion = _App.NetObjects.Functions.GetFFHBioReg(dblXWGS84, dblYWGS84)
            End If

            If eBundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.NONE And (dblXWGS84 <> 0 Or dblYWGS84 <> 0) Then
                ' The PROJ string declares the point as WGS84 longitude/latitude, with x taken as
                ' longitude.
                eBundesland = _App.NetObjects.Bundesland.BundeslandFromPoint(New Coordinate(dblXWGS84, dblYWGS84), "+proj=longlat +ellps=WGS84 +datum=WGS84 +no_defs")
            End If

            ' A row whose region or state stays unresolved is dropped without producing an error
            ' entry.
            If eBiogeogrRegion = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eBioGeogrRegion.Nicht_Erkannt Or eBundesland = NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.NONE Then Continue For

            ' Enums concatenate as their numeric values. For example, LRT 6510, year 2018, state
            ' value 3 and region value 1 give "6510-2018-3-1".
            sCode = iID_LRT & "-" & iJahr & "-" & eBundesland & "-" & eBiogeogrRegion

            ' The first row of a key creates the group. Later rows only append their place GUID.
            ' The same place is appended again for each additional year it has within one period.
            If dictExportData.ContainsKey(sCode) = False Then
                udtExport = New udtExportData

                udtExport.BioGeoReg = eBiogeogrRegion
                udtExport.Bundesland = eBundesland
                udtExport.ID_LRT = iID_LRT
                udtExport.Jahr = iJahr
                udtExport.GUIDs_Ort = New List(Of String)

                dictExportData.Add(sCode, udtExport)
            End If

            dictExportData(sCode).GUIDs_Ort.Add(sGUID_Ort)
        Next

        With ProgressBar
            .Value = 0
            .Step = 1
            .Minimum = 0
            ' The bar advances once per group, not once per SQL row.
            .Maximum = dictExportData.Count
        End With

        XML = New NORNERIO.MultiBaseCS.Interfaces.clsExport_BFN_Monitoring_LRT(_App)
        For Each deKeyValuePair As KeyValuePair(Of String, udtExportData) In dictExportData
            If CancelRequested = True Then
                Call Analysis_Stop()
                Exit Sub
            End If

            ' Because the export object is reused, its Places list must be cleared so that the
            ' places of one group do not leak into the next.
            XML.Places.Clear()
            For Each sGUID_Ort In deKeyValuePair.Value.GUIDs_Ort
                XML.Places.Add(sGUID_Ort)
            Next

            xml_prop = New NORNERIO.MultiBaseCS.Interfaces.clsExport_XML_BFN_Monitoring_LRT_Properties
            With xml_prop
                .BioReg = deKeyValuePair.Value.BioGeoReg
                .Bundesland = deKeyValuePair.Value.Bundesland
                .ID_LRT = deKeyValuePair.Value.ID_LRT
                .Jahr = deKeyValuePair.Value.Jahr
                ' Checks run per group rather than per place, with no person code and as a
                ' non-test export.
                .GUID_Ort = ""
                .Personenkennzeichen = ""
                .IsTestExport = False
            End With
            XML.Properties = xml_prop

            XML.CheckExportData()

            ' Errors accumulate across all groups. A group that reports no errors adds nothing.
            lstErrors.AddRange(XML.FFHExportErrors)


            ProgressBar.PerformStep()
            ProgressBar.Refresh()
            ' Lets pending UI events be processed between groups so the control stays responsive.
            System.Windows.Forms.Application.DoEvents()
        Next

        ' GUID_Ort and ID_LRT are stored for each row but are hidden from view after binding.
        DT = New DataTable
        col = New DataColumn("LRT-Code", System.Type.GetType("System.String"))
        DT.Columns.Add(col)
        col = New DataColumn("Untersuchungsgebiet", System.Type.GetType("System.String"))
        DT.Columns.Add(col)
        col = New DataColumn("Jahr", System.Type.GetType("System.Int32"))
        DT.Columns.Add(col)
        col = New DataColumn("Kriterium", System.Type.GetType("System.String"))
        DT.Columns.Add(col)
        col = New DataColumn("Fehler", System.Type.GetType("System.String"))
        DT.Columns.Add(col)
        col = New DataColumn("GUID_Ort", System.Type.GetType("System.String"))
        DT.Columns.Add(col)
        col = New DataColumn("ID_LRT", System.Type.GetType("System.Int32"))
        DT.Columns.Add(col)

        For Each task As NORNERIO.MultiBaseCS.BaseClasses.clsFunctions.udtCheckFFHItems In lstErrors
            dr = DT.NewRow

            With dr
                ' The BfN ID is appended only when it is non-empty and differs from the name,
                ' ignoring case and surrounding spaces. For example, name "Name" with ID " abc"
                ' gives "Name (ABC)".
                If task.Ortsbezeichnung.Trim.ToUpper <> Trim(task.ID_Ort_FFH_BfN).ToUpper AndAlso task.ID_Ort_FFH_BfN.Trim <> "" Then
                    dr("Untersuchungsgebiet") = task.Ortsbezeichnung & " (" & task.ID_Ort_FFH_BfN.Trim.ToUpper & ")"
                Else
                    dr("Untersuchungsgebiet") = task.Ortsbezeichnung
                End If
                ' A year of zero or less leaves the cell as DBNull, so it shows empty.
                If task.Jahr > 0 Then dr("Jahr") = task.Jahr
                dr("Kriterium") = task.Kriterium
                dr("Fehler") = task.ErrorMessage
                dr("LRT-Code") = task.LRT_Code
                dr("GUID_Ort") = task.GUID_Ort
                dr("ID_LRT") = task.ID_LRT
            End With

            DT.Rows.Add(dr)
        Next


        Me.GridControl.BeginUpdate()

        ' Binding the FFHKBSLRT master data table once and then unbinding it happens only on the
        ' first run for this control instance.
        If _IsFirstLoad = True Then
            Dim MasterData As New NORNERIO.MultiBaseCS.BaseClasses.clsMasterData(_App, NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eMasterData.FFHKBSLRT)
            Me.GridControl.DataSource = MasterData.Dataset.Tables(0)
            Me.GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        Call SetGridStyle()

        Me.GridControl.SetDataSource(DT, False, True)

        ' The columns are removed only from the visible set. Their values remain in DT.
        Call Me.GridControl.TableDescriptor.VisibleColumns.Remove("GUID_Ort")
        Call Me.GridControl.TableDescriptor.VisibleColumns.Remove("ID_LRT")

        ' Closes the BeginUpdate above, so the grid repaints only once after the data source and
        ' column changes.
        Me.GridControl.EndUpdate(True)
        Me.GridControl.Refresh()

        Call Analysis_Stop()

    End Sub

#End Region

End Class
