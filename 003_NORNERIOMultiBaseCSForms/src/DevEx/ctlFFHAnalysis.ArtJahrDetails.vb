' Builds a per-year detail table for one species in the FFH analysis control and shows it in the
' grid instead of the Sankey diagram. Columns are built in stages: fixed location columns,
' optional count columns per unit, criterion columns taken from the first survey area, and four
' fixed overall-rating columns. Rows are then filled by walking each survey area and its reporting
' years. A year that has recorded data yields one area row plus one row per child site. The
' class-level _KBS lists are reset and refilled here. Every exit after Analysis_Start goes through
' Analysis_Stop, including each cancellation check.
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.GIS
Imports DevExpress.XtraEditors
Imports NetTopologySuite.Geometries
Namespace DevEx
Partial Public Class ctlFFHAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Befehle"

    ''' <summary>
    ''' Reads the species, the year range and the option flags (IsUseAnzahl, IsUseTGInfos,
    ''' IsUseUGBewertungen) from the control. It fills a new DataTable and binds it to GridControl,
    ''' and it returns nothing.
    ''' </summary>
    Public Sub DoTool_Art_Jahr_Details()

        Dim oTable As DataTable
        Dim oColum As DataColumn
        Dim oRow As DataRow
        Dim oRowNew As DataRow
        Dim oDataset As DataSet

        Dim sbKBS As New Text.StringBuilder
        Dim oArt As clsArt
        Dim oMonitoring As clsFFHMonitoring
        Dim oTG As clsFFHMonitoringOrt
        Dim oMonitoringOrte As clsFFHMonitoringOrte
        Dim oMonitoringOrt As clsFFHMonitoringOrt
        Dim oKBSItems As clsFFHKBSItems
        Dim i As Integer
        Dim j As Integer

        Dim oCoord As Coordinate
        Dim iNumArten As Integer = 0
        Dim arrIDArten As New List(Of Integer)

        ' These early exits happen before Analysis_Start, so they need no Analysis_Stop.
        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        If Not EingabenGueltig(clsEnums.eFFHAnalysisTool.Art_Jahr_Details, Nothing) Then Exit Sub

        oArt = New clsArt(_App, ID_Art)

        oMonitoring = New clsFFHMonitoring(_App, ID_Art, _Mode)

        ' Besides giving the user a message, this guard is what makes the later unchecked
        ' FFHUGs_Art(0) accesses valid.
        If oMonitoring.FFHUGs_Art.Count = 0 Then
            clsTaskDialog.ZeigeMeldung(Nothing, "Keine Untersuchungsgebiete zugeordnet", "Für diese Art sind keine Untersuchungsgebiete zugeordnet.",
                                           _App.Version.AppTitle, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning, Windows.Forms.MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Analysis_Start()

        ' The KBS bookkeeping lists belong to the class and outlive a run. They are cleared here
        ' so IDs from a previous analysis do not carry over into the column and cell decisions
        ' below.
        _KBSSpalte.Clear()
        _KBSKennung.Clear()
        _KBSVorgaenger.Clear()
        _KBSGueltigkeiten.Clear()
        _KBSMitWert.Clear()
        _KBSMitBewertung.Clear()
        _KBSAngelegt.Clear()

        SankeyDiagramControl.Visible = False
        GridControl.Visible = True

        oTable = New DataTable

        oColum = New DataColumn("Artbezeichnung")
        oColum.DataType = System.Type.GetType("System.String")
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("Name Untersuchungsgebiet")
        oColum.DataType = System.Type.GetType("System.String")
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("Name Teilfläche")
        oColum.DataType = System.Type.GetType("System.String")
        oTable.Columns.Add(oColum)

        ' xCenter, yCenter and MTB/MTBQ stay DBNull for rows whose location has no coordinates.
        oColum = New DataColumn("xCenter")
        oColum.DataType = System.Type.GetType("System.Double")
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("yCenter")
        oColum.DataType = System.Type.GetType("System.Double")
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("MTB/MTBQ")
        oColum.DataType = System.Type.GetType("System.String")
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("Jahr")
        oColum.DataType = System.Type.GetType("System.Int32")
        oTable.Columns.Add(oColum)

        ' arrJahre drives both column discovery and row building. UGJahre later narrows it per
        ' survey area.
        Dim arrJahre = BerichtszeitraumJahre(Jahr, EndJahr)

        ' Adds one Int32 count column per unit flagged for the species category, plus a catch-all
        ' column. The flag column name is built from the category ID. For example, category 2
        ' reads Flag_2, and units with IDs 3 and 7 give Anzahl_3, Anzahl_7 and finally Anzahl_0.
        If IsUseAnzahl Then

            oDataset = _App.Database.GetDataset("SELECT ID_Einheit AS ID_Einheit, Einheit As Einheit FROM tblEinheiten WHERE Flag_" & oArt.ID_Kategorie & "=1 ORDER BY Einheit")

            For Each oRow In oDataset.Tables(0).Rows

                oColum = New DataColumn("Anzahl_" & CStr(NZ(oRow("ID_Einheit"), 0)))
                oColum.DataType = System.Type.GetType("System.Int32")
                oColum.Caption = "Anzahl: " & CStr(NZ(oRow("Einheit"), ""))
                oTable.Columns.Add(oColum)

            Next

            oColum = New DataColumn("Anzahl_0")
            oColum.DataType = System.Type.GetType("System.Int32")
            oColum.Caption = "Anzahl: ohne Einheit"
            oTable.Columns.Add(oColum)

        End If

        ' Collects the KBS item rows of all years so that KBSVorbereiten can prepare column names
        ' before any column is created. The child-site source is only the first child site of the
        ' first survey area that has child sites, because Exit For stops after it. The area source
        ' is always area 0.
        Dim arrKBSItems As New List(Of DataRow)
        If IsUseTGInfos Then
            For i = 0 To oMonitoring.FFHUGs_Art.Count - 1
                If oMonitoring.FFHUGs_Art(i).ChildOrte.Count > 0 Then
                    oMonitoringOrt = oMonitoring.FFHUGs_Art(i).ChildOrte(0)
                    For Each j In arrJahre
                        oKBSItems = oMonitoringOrt.FFHKBSItems(j)
                        ' These two flags are set the same way in every loop that reads a child
                        ' site's items, so column discovery and cell filling see the same rows.
                        oKBSItems.UseZusatzInfoTG = True
                        oKBSItems.AddZusatzInfo = True
                        arrKBSItems.AddRange(oKBSItems.Dataset.Tables(0).Rows.Cast(Of DataRow))
                    Next
                    Exit For
                End If
            Next
        End If

        If IsUseUGBewertungen Then
            For Each j In arrJahre
                arrKBSItems.AddRange(oMonitoring.FFHUGs_Art(0).FFHKBSItems(j).Dataset.Tables(0).Rows.Cast(Of DataRow))
            Next
        End If

        'Für getrennte KBS eigene Spalten anlegen
        Me.KBSVorbereiten(arrKBSItems)
        ' A second pass over the same first child site creates the value columns. The same KBS
        ' usually repeats across years. The Contains check avoids the DuplicateNameException that
        ' DataColumnCollection.Add throws on a repeated name.
        If IsUseTGInfos Then

            For i = 0 To oMonitoring.FFHUGs_Art.Count - 1

                oTG = oMonitoring.FFHUGs_Art(i)

                If oTG.ChildOrte.Count > 0 Then

                    oMonitoringOrt = oTG.ChildOrte(0)

                    For Each j In arrJahre

                        oKBSItems = oMonitoringOrt.FFHKBSItems(j)
                        oKBSItems.UseZusatzInfoTG = True
                        oKBSItems.AddZusatzInfo = True

                        For Each oRow In oKBSItems.Dataset.Tables(0).Rows

                            ' Rows without a valid ID_KBS, meaning null or below 1, get no column.
                            If CInt(NZ(oRow("ID_KBS"), 0)) < 1 Then Continue For

                            _KBSAngelegt.Add(NZ(oRow("ID_KBS"), 0))

                            oColum = New DataColumn("FFH_Parameter_Wert_" & KBSSpalte(oRow))
                            oColum.DataType = System.Type.GetType("System.String")
                            oColum.Caption = NZ(oRow("Kriterium"), "")
                            If Not oTable.Columns.Contains("FFH_Parameter_Wert_" & KBSSpalte(oRow)) Then
                                oTable.Columns.Add(oColum)
                            End If

                            _KBSMitWert.Add(NZ(oRow("ID_KBS"), 0))

                        Next

                    Next

                    Exit For

                End If

            Next

        End If

        ' Area-level columns come from survey area 0 only. A criterion that appears only in other
        ' areas gets no column, and its values are dropped by KBSHatSpalte during filling.
        If IsUseUGBewertungen Then

            oTG = oMonitoring.FFHUGs_Art(0)

            Dim arrKBSItemsTG As New List(Of DataRow)

            For Each j In arrJahre
                arrKBSItemsTG.AddRange(oTG.FFHKBSItems(j).Dataset.Tables(0).Rows.Cast(Of DataRow))
            Next

            For Each oRow In arrKBSItemsTG

                If CInt(NZ(oRow("ID_KBS"), 0)) < 1 Then Continue For

                ' This is recorded before the group checks, so the overall groups and Beschreibung
                ' are marked as created even though they get no parameter column here.
                _KBSAngelegt.Add(NZ(oRow("ID_KBS"), 0))

                ' The four overall groups are skipped because they have their own fixed
                ' Gesamtbewertung columns below.
                If CInt(NZ(oRow("ID_KBS"), 0)) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.ZustandPopulation) Then Continue For
                If CInt(NZ(oRow("ID_KBS"), 0)) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.ZustandHabitat) Then Continue For

                If CInt(NZ(oRow("ID_KBS"), 0)) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Beeinträchtigungen) Then Continue For
                If CInt(NZ(oRow("ID_KBS"), 0)) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Jahresbewertung) Then Continue For
                'Für die Beschreibung wollen wir keine Spalte haben.
                If CInt(NZ(oRow("ID_KBS"), 0)) = _App.NetObjects.Functions.GetIDKBS(clsEnums.eKBSGruppe.Beschreibung) Then Continue For

                ' A criterion can get both a value column and a rating column, depending on what
                ' KBSTypMitWert and KBSTypMitBewertung report for its data type.
                If KBSTypMitWert(NZ(oRow("ID_DataType"), 0)) Then

                    oColum = New DataColumn("FFH_Parameter_Wert_" & KBSSpalte(oRow))
                    oColum.DataType = System.Type.GetType("System.String")
                    oColum.Caption = NZ(oRow("Kriterium"), "")
                    If Not oTable.Columns.Contains("FFH_Parameter_Wert_" & KBSSpalte(oRow)) Then
                        oTable.Columns.Add(oColum)
                    End If

                    _KBSMitWert.Add(NZ(oRow("ID_KBS"), 0))

                End If

                If KBSTypMitBewertung(NZ(oRow("ID_DataType"), 0)) Then

                    oColum = New DataColumn("FFH_Parameter_" & KBSSpalte(oRow))
                    oColum.DataType = System.Type.GetType("System.String")
                    oColum.Caption = "Bewertung: " & NZ(oRow("Kriterium"), "")
                    If Not oTable.Columns.Contains("FFH_Parameter_" & KBSSpalte(oRow)) Then
                        oTable.Columns.Add(oColum)
                    End If

                    _KBSMitBewertung.Add(NZ(oRow("ID_KBS"), 0))

                End If

            Next

        End If

        ' The four overall columns are added unconditionally, after all criterion columns, so they
        ' always appear regardless of the options.
        oColum = New DataColumn("FFH_Gesamtbewertung_Zustand_Population")
        oColum.DataType = System.Type.GetType("System.String")
        oColum.Caption = "Gesamtbewertung: Zustand Population"
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("FFH_Gesamtbewertung_Zustand_Habitat")
        oColum.DataType = System.Type.GetType("System.String")
        oColum.Caption = "Gesamtbewertung: Habitatqualität"
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("FFH_Gesamtbewertung_Beeinträchtigungen")
        oColum.DataType = System.Type.GetType("System.String")
        oColum.Caption = "Gesamtbewertung: Beeinträchtigungen"
        oTable.Columns.Add(oColum)

        oColum = New DataColumn("FFH_Gesamtbewertung_Jahr")
        oColum.DataType = System.Type.GetType("System.String")
        oColum.Caption = "Gesamtbewertung (Jahr)"
        oTable.Columns.Add(oColum)

        ' The list holds only this species, so GetNumTotal sizes the bar for it. The bar advances
        ' one step per survey area processed.
        arrIDArten.Add(ID_Art)

        With ProgressBar
            .Position = 0
            .Properties.Step = 1
            .Properties.Minimum = 0
            .Properties.Maximum = GetNumTotal(clsEnums.eFFHAnalysisTool.Art_Jahr_Details, arrIDArten, Jahr, Jahr, True, Nothing, NORNERIO.Standard.BaseClasses.Enums.eBundeslaender.Alle)
        End With

        For i = 0 To oMonitoring.FFHUGs_Art.Count - 1

            If CancelRequested Then
                Analysis_Stop()
                Exit Sub
            End If
            oTG = oMonitoring.FFHUGs_Art(i)
            ' Excluded areas and areas with no monitoring year in the range are skipped before any
            ' row is added. Skipped areas do not advance the progress bar.
            If IsUGAusgeschlossen(oTG.Ort.GUID_Ort) Then Continue For

            Dim arrMonitoringJahre As List(Of Integer) = UGJahre(oTG.Ort, arrJahre)
            If arrMonitoringJahre.Count = 0 Then Continue For

            iNumArten += 1

            oMonitoringOrte = oTG.ChildOrte

            For Each j In arrMonitoringJahre

                If CancelRequested Then
                    Analysis_Stop()
                    Exit Sub
                End If

                oKBSItems = oTG.FFHKBSItems(j)

                Dim bHatErfassungsDaten As Boolean = False

                ' A year counts as recorded as soon as any item row has a nonzero rating, a
                ' nonzero expert rating, a non-blank Wert_String, or a numeric nonzero Wert_Long
                ' or Wert_Double. For example, Bewertung 0 with Wert_Long 12 qualifies. Rows
                ' failing every test fall into the empty Then branch.
                For Each oRow In oKBSItems.Dataset.Tables(0).Rows

                    If CInt(NZ(oRow("Bewertung"), 0)) = 0 AndAlso CInt(NZ(oRow("Bewertung_Gutachterlich"), 0)) = 0 AndAlso NZ(oRow("Wert_String"), "").ToString.Trim = "" _
                    AndAlso (Not IsNumber(NZ(oRow("Wert_Long"), "")) OrElse CInt(NZ(oRow("Wert_Long"), 0)) = 0) _
                    AndAlso (Not IsNumber(NZ(oRow("Wert_Double"), "")) OrElse CDbl_DE(NZ(oRow("Wert_Double"), 0)) = 0) Then

                    Else
                        bHatErfassungsDaten = True
                        Exit For
                    End If

                Next

                ' Without recorded data, the year yields neither the area row nor any child-site
                ' rows.
                If Not bHatErfassungsDaten Then Continue For

                ' The area row keeps Name Teilfläche empty, which distinguishes it from the
                ' child-site rows added below. MTB/MTBQ joins raster and quadrant, so raster 5120
                ' and quadrant 3 give "5120/3".
                oRowNew = oTable.Rows.Add

                With oRowNew
                    .Item("Artbezeichnung") = oArt.DisplayText
                    UGSpaltenFuellen(oRowNew, oTG.Ort)
                    .Item("Name Teilfläche") = ""
                    .Item("Jahr") = j
                    If oTG.Ort.Fundpunkt.HasCoordinates Then
                        oCoord = oTG.Ort.Fundpunkt.GetCoordinate(EPSG)
                        .Item("xCenter") = oCoord.X
                        .Item("yCenter") = oCoord.Y
                        .Item("MTB/MTBQ") = CStr(oTG.Ort.Fundpunkt.TK25Raster) & "/" & CStr(oTG.Ort.Fundpunkt.TK25Quadrant)
                    End If
                End With

                If IsUseUGBewertungen Then

                    For Each oRow In oKBSItems.Dataset.Tables(0).Rows

                        If CancelRequested Then
                            Analysis_Stop()
                            Exit Sub
                        End If

                        sbKBS.Clear()

                        'Bewertung
                        Select Case CType(NZ(oRow("ID_DataType"), 0), clsEnums.eFFHDataType)

                            ' Only these data types produce rating text. For any other type, an
                            ' empty string is written if a rating column exists.
                            Case clsEnums.eFFHDataType.Ganzzahl,
                                  clsEnums.eFFHDataType.Kommazahl,
                                  clsEnums.eFFHDataType.Prozentzahl,
                                  clsEnums.eFFHDataType.FreitextGroß,
                                  clsEnums.eFFHDataType.Freitext_ID,
                                  clsEnums.eFFHDataType.Text_Zahl_Jahr,
                                  clsEnums.eFFHDataType.Text_Zahl_Meter,
                                  clsEnums.eFFHDataType.Prozentzahl_Ziel,
                                  clsEnums.eFFHDataType.Enum_Quelle

                                ' The rating maps 1, 2 and 3 to A, B and C, and the expert rating
                                ' follows in parentheses after a space. Bewertung 2 with expert
                                ' rating 1 gives "B (A)". Expert rating 3 alone gives "(C)", and
                                ' any other value adds nothing.
                                Select Case CInt(NZ(oRow("Bewertung"), 0))
                                    Case 1
                                        sbKBS.Append("A")
                                    Case 2
                                        sbKBS.Append("B")
                                    Case 3
                                        sbKBS.Append("C")
                                End Select

                                Select Case CInt(NZ(oRow("Bewertung_Gutachterlich"), 0))
                                    Case 1
                                        If sbKBS.Length > 0 Then sbKBS.Append(" ")
                                        sbKBS.Append("(A)")
                                    Case 2
                                        If sbKBS.Length > 0 Then sbKBS.Append(" ")
                                        sbKBS.Append("(B)")
                                    Case 3
                                        If sbKBS.Length > 0 Then sbKBS.Append(" ")
                                        sbKBS.Append("(C)")
                                End Select

                        End Select

                        ' KBSHatSpalte with False checks the rating column and with True the value
                        ' column, matching the column name written in each case.
                        If KBSHatSpalte(oTable, oRow, False) Then oRowNew("FFH_Parameter_" & KBSSpalte(oRow)) = sbKBS.ToString
                        sbKBS.Clear()

                        'Wert
                        Select Case CType(NZ(oRow("ID_DataType"), 0), clsEnums.eFFHDataType)

                            ' Each type group reads its own field: Wert_Text for large free text,
                            ' Wert_String for the other text types, Wert_Long for integers and
                            ' Wert_Double for decimals.
                            Case clsEnums.eFFHDataType.FreitextGroß
                                If CStr(NZ(oRow("Wert_Text"), "")).Trim <> "" Then sbKBS.Append(CStr(NZ(oRow("Wert_Text"), "")).Trim)

                            Case clsEnums.eFFHDataType.FreitextJN,
                                 clsEnums.eFFHDataType.FreitextNV,
                                 clsEnums.eFFHDataType.Freitext_ID,
                                 clsEnums.eFFHDataType.Enum_Flora_ja_X_NV_leer,
                                 clsEnums.eFFHDataType.Enum_Quelle

                                If CStr(NZ(oRow("Wert_String"), "")).Trim <> "" Then sbKBS.Append(CStr(NZ(oRow("Wert_String"), "")).Trim)

                            Case clsEnums.eFFHDataType.Ganzzahl, clsEnums.eFFHDataType.GanzzahlNV,
                                clsEnums.eFFHDataType.Episch_Bsp_G_g_unbekannt,
                                clsEnums.eFFHDataType.Episch_Bsp_GAnz_x_unbekannt,
                                clsEnums.eFFHDataType.Text_Zahl_Jahr

                                If IsNumber(NZ(oRow("Wert_Long"), "")) Then sbKBS.Append(NZ(oRow("Wert_Long"), "").ToString.Trim)

                            Case clsEnums.eFFHDataType.Kommazahl, clsEnums.eFFHDataType.KommazahlNV,
                                 clsEnums.eFFHDataType.Text_Zahl_qm2,
                                 clsEnums.eFFHDataType.Episch_Bsp_q_qkm_unbekannt,
                                 clsEnums.eFFHDataType.Text_Zahl_Meter

                                ' The decimal separator is turned into a comma for display, so
                                ' 12.5 becomes "12,5".
                                If IsNumber(NZ(oRow("Wert_Double"), "")) Then sbKBS.Append(NZ(oRow("Wert_Double"), "").ToString.Replace(".", ",").Trim)

                            Case clsEnums.eFFHDataType.Prozentzahl, clsEnums.eFFHDataType.Prozentzahl_NV,
                                 clsEnums.eFFHDataType.DezimalText_Zahl_Prozent_Art_s, clsEnums.eFFHDataType.Episch_Bsp_qDez_Proz_Flaeche_unbekannt,
                                 clsEnums.eFFHDataType.Prozentzahl_Ziel

                                ' Percentages are stored as fractions and are scaled by 100
                                ' without a sign, so 0.25 becomes "25".
                                If IsNumber(NZ(oRow("Wert_Double"), "")) Then sbKBS.Append((CDbl_DE(NZ(oRow("Wert_Double"), "")) * 100).ToString.Replace(".", ",").Trim)

                        End Select

                        If KBSHatSpalte(oTable, oRow, True) Then oRowNew("FFH_Parameter_Wert_" & KBSSpalte(oRow)) = sbKBS.ToString

                    Next

                End If

                ' The overall ratings are filled for every row written, independent of
                ' IsUseUGBewertungen.
                oRowNew("FFH_Gesamtbewertung_Zustand_Population") = oTG.Standardbewertung(j, clsEnums.eKBSGruppe.ZustandPopulation).Bewertung_Text
                oRowNew("FFH_Gesamtbewertung_Zustand_Habitat") = oTG.Standardbewertung(j, clsEnums.eKBSGruppe.ZustandHabitat).Bewertung_Text
                oRowNew("FFH_Gesamtbewertung_Beeinträchtigungen") = oTG.Standardbewertung(j, clsEnums.eKBSGruppe.Beeinträchtigungen).Bewertung_Text
                oRowNew("FFH_Gesamtbewertung_Jahr") = oTG.Standardbewertung(j, clsEnums.eKBSGruppe.Jahresbewertung).Bewertung_Text

                ' The area row's counts use the area GUID plus every child-site GUID joined by
                ' commas, so they cover the whole area. Each child-site row below passes only its
                ' own GUID.
                If IsUseAnzahl Then

                    sbKBS.Clear()
                    sbKBS.Append(FormatGUID(oTG.Ort.GUID_Ort, Application.Database.OLEDBConnection, ",", True))

                    If oMonitoringOrte.Count > 0 Then

                        For k = 0 To oMonitoringOrte.Count - 1
                            sbKBS.Append(",")
                            sbKBS.Append(FormatGUID(oMonitoringOrte(k).Ort.GUID_Ort, Application.Database.OLEDBConnection, ",", True))
                        Next

                    End If

                    AnzahlenEintragen(oRowNew, j, sbKBS.ToString)

                End If


                ' A child-site row is added for each child site in every year where the area
                ' itself has data. No data check is made on the child site.
                If oMonitoringOrte.Count > 0 Then

                    For k = 0 To oMonitoringOrte.Count - 1

                        oMonitoringOrt = oMonitoringOrte(k)

                        oRowNew = oTable.Rows.Add

                        With oRowNew
                            .Item("Artbezeichnung") = oArt.DisplayText
                            UGSpaltenFuellen(oRowNew, oTG.Ort)
                            .Item("Name Teilfläche") = oMonitoringOrt.Ort.Ortsbezeichnung
                            .Item("Jahr") = j
                            If oMonitoringOrt.Ort.Fundpunkt.HasCoordinates Then
                                oCoord = oMonitoringOrt.Ort.Fundpunkt.GetCoordinate(EPSG)
                                .Item("xCenter") = oCoord.X
                                .Item("yCenter") = oCoord.Y
                                .Item("MTB/MTBQ") = CStr(oMonitoringOrt.Ort.Fundpunkt.TK25Raster) & "/" & CStr(oMonitoringOrt.Ort.Fundpunkt.TK25Quadrant)
                            End If
                        End With

                        ' Child-site rows only receive value columns, never rating columns. They
                        ' also use a narrower set of types than the area row: Kommazahl, Ganzzahl,
                        ' Prozent and Freitext, and any other type leaves the cell empty.
                        If IsUseTGInfos Then

                            oKBSItems = oMonitoringOrt.FFHKBSItems(j)

                            oKBSItems.UseZusatzInfoTG = True
                            oKBSItems.AddZusatzInfo = True

                            For Each oRow In oKBSItems.Dataset.Tables(0).Rows

                                If CancelRequested Then
                                    Analysis_Stop()
                                    Exit Sub
                                End If

                                If KBSHatSpalte(oTable, oRow, True) Then

                                    'Wert
                                    Select Case CType(NZ(oRow("ID_DataType"), 0), clsEnums.eFFHDataType)

                                        Case clsEnums.eFFHDataType.Kommazahl
                                            If IsNumber(NZ(oRow("Wert_Double"), "")) Then oRowNew("FFH_Parameter_Wert_" & KBSSpalte(oRow)) = CDbl_DE(NZ(oRow("Wert_Double"), "")).ToString.Replace(".", ",")

                                        Case clsEnums.eFFHDataType.Ganzzahl
                                            If IsNumber(NZ(oRow("Wert_Long"), "")) Then oRowNew("FFH_Parameter_Wert_" & KBSSpalte(oRow)) = CInt(NZ(oRow("Wert_Long"), "")).ToString

                                        Case clsEnums.eFFHDataType.Prozent
                                            ' Unlike the area-row percentages, this adds a percent
                                            ' sign, so 0.4 becomes "40 %".
                                            If IsNumber(NZ(oRow("Wert_Double"), "")) Then oRowNew("FFH_Parameter_Wert_" & KBSSpalte(oRow)) = (CDbl_DE(NZ(oRow("Wert_Double"), "")) * 100).ToString.Replace(".", ",") & " %"

                                        Case clsEnums.eFFHDataType.Freitext
                                            oRowNew("FFH_Parameter_Wert_" & KBSSpalte(oRow)) = CStr(NZ(oRow("Wert_String"), "")).Trim

                                    End Select

                                End If

                            Next

                        End If

                        If IsUseAnzahl Then
                            AnzahlenEintragen(oRowNew, j, FormatGUID(oMonitoringOrt.Ort.GUID_Ort, Application.Database.OLEDBConnection, ",", True))
                        End If

                    Next

                End If

            Next

            ' The bar advances once per processed area. DoEvents lets pending UI messages run,
            ' such as a cancel request that CancelRequested reads on the next check.
            ProgressBar.Position += ProgressBar.Properties.Step
            ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

        Next

        GridControl.BeginUpdate()

        ' On the first run of this control only, a master-data table is bound and unbound once
        ' before the real table. _IsFirstLoad then stops this from repeating.
        If _IsFirstLoad Then
            Dim oMasterNeu As New clsMasterData(_App, clsEnums.eMasterData.MessMaß)
            GridControl.DataSource = oMasterNeu.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False
        End If

        SetGridStyle()

        GridControl.SetDataSource(oTable, False, True)

        ' After binding, every criterion column, whether rating or value, gets a fixed width of
        ' 120.
        For Each strSpalte In GridControl.SpaltenNamenAlle
            If strSpalte.StartsWith("FFH_Parameter_") Then
                GridControl.SpalteBreite(strSpalte) = 120
            End If
        Next

        ' Existing sort keys are cleared, and the four keys are then set in order. Within one area
        ' and year, rows are ordered by Name Teilfläche, which is empty for the area row.
        GridControl.SortierungAufheben()
        GridControl.SortierenNach("Artbezeichnung", False, True)
        GridControl.SortierenNach("Name Untersuchungsgebiet", False, True)
        GridControl.SortierenNach("Jahr", False, True)
        GridControl.SortierenNach("Name Teilfläche", False, True)

        GridControl.EndUpdate(True)

        ' Width adjustment runs after EndUpdate, so it works on the bound and sorted data.
        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()

        ' Analysis_Stop closes the run opened by Analysis_Start on the normal path.
        Analysis_Stop()

    End Sub

#End Region

End Class
End Namespace
