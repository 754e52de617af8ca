' Builds a detail table for the selected LRT type with one row per study area (UG) and reporting
' period, plus one row per child Teilfläche of that UG, and shows it in the grid. Column layout
' comes first: fixed columns, then parameter columns taken from a sample of KBS rows, then four
' overall-rating columns. The main loop then fills the rows. The _KBS* collections are cleared and
' refilled on each run. The helpers KBSSpalte and KBSHatSpalte tie each KBS row to its column
' name. Analysis_Start is paired with Analysis_Stop on every exit after it, including
' cancellation.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses.clsGlobalFunctions
Imports NORNERIO.Standard.Components.clsGlobalFunctions
Namespace DevEx

    Partial Public Class ctlFFHAnalysisLRT
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Detailauswertungen"

        ''' <summary>
        ''' Guards come first, then column layout, then row filling, then grid binding. Column
        ''' creation must finish before any row is written, because the fill steps only write a cell
        ''' after KBSHatSpalte confirms the column exists.
        ''' </summary>
        Public Sub DoTool_LRT_Jahr_Details()

            Dim tblResult As DataTable
            Dim tblColumn As DataColumn = Nothing
            Dim rowResult As DataRow = Nothing
            ' One builder is reused for every rating and value text and cleared before each use,
            ' so no text carries over between KBS rows.
            Dim sbZustand As New StringBuilder

            ' Counts UGs that have at least one reporting period after UGZeitraeume filtering.
            Dim LRTCounter As Integer = 0
            ' Holds only the current LRT; it exists only to be passed to GetNumTotal for the
            ' progress maximum.
            Dim ID_LRTs As New List(Of Integer)

            Dim strLRTTyp As String = ""


            ' Returns at once while _DoWork is set, so no analysis starts.
            If _DoWork Then
                Exit Sub
            End If

            If _App.Database.OLEDBConnection Is Nothing Then
                Exit Sub
            End If


            ' The tool-specific input check runs before any lookup. An invalid entry ends the
            ' method with no message from this code.
            If Not EingabenGueltig(eFFHLRTAnalysisTool.LRT_Jahr_Details) Then
                Exit Sub
            End If

            ' The LRT name is looked up once by ID_LRT and written into the LRT-Typ column of
            ' every row, UG and Teilfläche alike.
            strLRTTyp = Application.NetObjects.Access.DLookup(Application.Database.OLEDBConnection, "Bezeichnung", "tblFFHLRT", "ID_LRT=" & Me.ID_LRT, Application.Database.CommandTimeOut, Application.Database.OLEDBTransaction, False)
            Dim clsFFHLRTMonitoring As New clsFFHLRTMonitoring(_App, ID_LRT, _Mode)

            ' This exit happens before Analysis_Start, so no Analysis_Stop is needed here; the
            ' user only gets the message.
            If clsFFHLRTMonitoring.FFHUGs_LRT.Count = 0 Then
                Call NORNERIO.Standard.Controls.DevEx.clsTaskDialog.ZeigeMeldung(Nothing, "Keine Untersuchungsgebiete zugeordnet", "Für diesen LRT-Typ sind keine Untersuchungsgebiete zugeordnet.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim clsFFHUGLRT As clsFFHLRTMonitoringOrt
            Dim clsFFHOrtLRT As clsFFHLRTMonitoringOrte
            Dim clsFFHTeilflaecheLRT As clsFFHLRTMonitoringOrt
            Dim clsFFHKBSLRTItem As clsFFHKBSLRTItems


            ' Every later exit path, whether a cancel or the normal end, calls Analysis_Stop to
            ' balance this call.
            Analysis_Start()

            ' The tracking collections are emptied so columns and IDs from a previous run do not
            ' leak into this one; the predecessor mapping flag is re-read instead of cleared.
            _KBSSpalte.Clear()
            _KBSKennung.Clear()
            _KBSVorgaenger.Clear()
            _KBSVorgaengerMapping = _App.NetObjects.Functions.IsFFHLRTVorgaengerMapping(_App)
            _KBSGueltigkeiten.Clear()
            _KBSMitWert.Clear()
            _KBSMitBewertung.Clear()
            _KBSAngelegt.Clear()

            Me.GridControl.Visible = True
            Me.SankeyDiagramControl.Visible = False

            ' Repaints so the grid/Sankey switch is visible before the long-running loop starts.
            Me.Refresh()


            ' The fixed columns are added first, so they lead the table. Parameter columns follow
            ' in the order they are discovered, and the four Gesamtbewertung columns come last.
            tblResult = New DataTable
            tblColumn = New DataColumn("LRT-Typ")
            tblColumn.DataType = Type.GetType("System.String")
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("Name Untersuchungsgebiet")
            tblColumn.DataType = Type.GetType("System.String")
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("Name Teilfläche")
            tblColumn.DataType = Type.GetType("System.String")
            tblResult.Columns.Add(tblColumn)
            ' xCenter, yCenter and MTB/MTBQ stay DBNull on rows whose location has no coordinates.
            tblColumn = New DataColumn("xCenter")
            tblColumn.DataType = Type.GetType("System.Double")
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("yCenter")
            tblColumn.DataType = Type.GetType("System.Double")
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("MTB/MTBQ")
            tblColumn.DataType = Type.GetType("System.String")
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("Berichtszeitraum")
            tblColumn.DataType = Type.GetType("System.String")
            tblResult.Columns.Add(tblColumn)

            ' Zeiten holds the reporting periods between Jahr and EndJahr. Both column discovery
            ' and the row loop iterate over it.
            Dim Zeiten = BerichtszeitraumJahre(Me.Jahr, Me.EndJahr)

            ' Collects sample KBS rows from the template places so KBSVorbereiten sees every
            ' criterion before any column is named.
            Dim KBSLRTItems_Testgebiete As New List(Of DataRow)

            ' Only the first UG that has children is used, and only its first child, as the
            ' template for Teilfläche columns in all periods. The two flags are set before Dataset
            ' is read, exactly as in the later passes.
            If Me.IsUseTGInfos Then

                For iUGLRT As Integer = 0 To clsFFHLRTMonitoring.FFHUGs_LRT.Count - 1
                    Dim clsFFHUGLRT_TG As clsFFHLRTMonitoringOrt
                    clsFFHUGLRT_TG = clsFFHLRTMonitoring.FFHUGs_LRT(iUGLRT)

                    If clsFFHUGLRT_TG.ChildOrte.Count > 0 Then
                        For Each Zeit In Zeiten

                            Dim clsFFHTGLRT_TG As clsFFHLRTMonitoringOrt = clsFFHUGLRT_TG.ChildOrte(0)
                            Dim clsFFHKBSLRTItem_TG = clsFFHTGLRT_TG.FFHKBSLRTItems(Zeit)
                            clsFFHKBSLRTItem_TG.UseZusatzInfoTG = True
                            clsFFHKBSLRTItem_TG.AddZusatzInfo = True
                            KBSLRTItems_Testgebiete.AddRange(clsFFHKBSLRTItem_TG.Dataset.Tables(0).Rows.Cast(Of DataRow))
                        Next

                        ' Stops after the first UG with children; other UGs are assumed to share
                        ' its criteria set.
                        Exit For
                    End If

                Next

            End If

            ' UG criteria come from FFHUGs_LRT(0) only. Index 0 is safe because an empty list
            ' already returned above.
            If Me.IsUseUGBewertungen Then

                For Each Zeit In Zeiten
                    KBSLRTItems_Testgebiete.AddRange(clsFFHLRTMonitoring.FFHUGs_LRT(0).FFHKBSLRTItems(Zeit).Dataset.Tables(0).Rows.Cast(Of DataRow))
                Next
            End If

            ' Must run after both sample collections are complete and before the first KBSSpalte
            ' call below.
            KBSVorbereiten(KBSLRTItems_Testgebiete)

            ' Den Parameterspalten im Ergebnis setzen
            If Me.IsUseTGInfos Then

                ' This second pass over the same template Teilfläche creates the value columns.
                ' Every KBS row with a positive ID gets one, with no data-type filter, unlike the
                ' UG pass.
                For iUGLRT As Integer = 0 To clsFFHLRTMonitoring.FFHUGs_LRT.Count - 1
                    Dim clsFFHUGLRT_TG As clsFFHLRTMonitoringOrt

                    clsFFHUGLRT_TG = clsFFHLRTMonitoring.FFHUGs_LRT(iUGLRT)

                    If clsFFHUGLRT_TG.ChildOrte.Count > 0 Then

                        Dim clsFFHTGLRT_TG As clsFFHLRTMonitoringOrt = clsFFHUGLRT_TG.ChildOrte(0)

                        For Each Zeit In Zeiten
                            Dim clsFFHKBSLRTItem_TG = clsFFHTGLRT_TG.FFHKBSLRTItems(Zeit)
                            clsFFHKBSLRTItem_TG.UseZusatzInfoTG = True
                            clsFFHKBSLRTItem_TG.AddZusatzInfo = True

                            For Each KBSRow As DataRow In clsFFHKBSLRTItem_TG.Dataset.Tables(0).Rows

                                ' A null ID becomes 0 through NZ, so such rows are skipped along
                                ' with any ID below 1.
                                If CInt(NZ(KBSRow("ID_KBSLRT"), 0)) < 1 Then
                                    Continue For
                                End If

                                _KBSAngelegt.Add(CInt(NZ(KBSRow("ID_KBSLRT"), 0)))

                                tblColumn = New DataColumn("FFH_Parameter_Wert_" & KBSSpalte(KBSRow))
                                tblColumn.DataType = Type.GetType("System.String")
                                tblColumn.Caption = CStr(NZ(KBSRow("Kriterium"), ""))

                                ' The same criterion appears once per period, so the Contains
                                ' check prevents a duplicate column name. When the name already
                                ' exists, the new DataColumn object is simply dropped.
                                If Not tblResult.Columns.Contains("FFH_Parameter_Wert_" & KBSSpalte(KBSRow)) Then
                                    tblResult.Columns.Add(tblColumn)
                                End If

                                _KBSMitWert.Add(CInt(NZ(KBSRow("ID_KBSLRT"), 0)))
                            Next
                        Next

                        Exit For
                    End If

                Next

            End If

            ' Den Parameterspalten im Ergebnis setzen
            If Me.IsUseUGBewertungen Then

                ' UG pass: a criterion can get a value column, a rating column, both or neither,
                ' depending on its data type.
                Dim clsFFHUGLRT_Item = clsFFHLRTMonitoring.FFHUGs_LRT(0)
                Dim KBSLRTItems_UGs As New List(Of DataRow)

                For Each Zeit In Zeiten
                    KBSLRTItems_UGs.AddRange(clsFFHUGLRT_Item.FFHKBSLRTItems(Zeit).Dataset.Tables(0).Rows.Cast(Of DataRow))
                Next


                For Each KBSRow In KBSLRTItems_UGs

                    If CInt(NZ(KBSRow("ID_KBSLRT"), 0)) < 1 Then
                        Continue For
                    End If

                    ' The ID is recorded as created even when the Select Case below skips the row.
                    _KBSAngelegt.Add(CInt(NZ(KBSRow("ID_KBSLRT"), 0)))

                    ' Rows whose ID equals one of the five group IDs get no parameter column. Four
                    ' of those groups appear instead through the fixed Gesamtbewertung columns.
                    Select Case CInt(NZ(KBSRow("ID_KBSLRT"), 0))

                        Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Jahr) : Continue For
                        Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Arteninventar) : Continue For
                        Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Beeinträchtigungen) : Continue For
                        Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Habitatstrukturen) : Continue For
                        Case _App.NetObjects.Functions.GetIDKBSLRT(clsEnums.eKBSLRTGruppe.Überblick) : Continue For

                    End Select

                    If KBSTypMitWert(CInt(NZ(KBSRow("ID_DataType"), 0))) Then
                        tblColumn = New DataColumn("FFH_Parameter_Wert_" & KBSSpalte(KBSRow))
                        tblColumn.DataType = Type.GetType("System.String")
                        tblColumn.Caption = CStr(NZ(KBSRow("Kriterium"), ""))

                        If Not tblResult.Columns.Contains("FFH_Parameter_Wert_" & KBSSpalte(KBSRow)) Then
                            tblResult.Columns.Add(tblColumn)
                        End If

                        _KBSMitWert.Add(CInt(NZ(KBSRow("ID_KBSLRT"), 0)))
                    End If

                    If KBSTypMitBewertung(CInt(NZ(KBSRow("ID_DataType"), 0))) Then
                        tblColumn = New DataColumn("FFH_Parameter_" & KBSSpalte(KBSRow))
                        tblColumn.DataType = Type.GetType("System.String")
                        ' Rating columns share the criterion caption with a "Bewertung: " prefix
                        ' and are named without "_Wert_", so they cannot collide with the value
                        ' column of the same criterion.
                        tblColumn.Caption = "Bewertung: " & CStr(NZ(KBSRow("Kriterium"), ""))

                        If Not tblResult.Columns.Contains("FFH_Parameter_" & KBSSpalte(KBSRow)) Then
                            tblResult.Columns.Add(tblColumn)
                        End If

                        _KBSMitBewertung.Add(CInt(NZ(KBSRow("ID_KBSLRT"), 0)))
                    End If
                Next

            End If

            ' These four columns are always added. Their names do not start with "FFH_Parameter_",
            ' so they never clash with the dynamic columns or get the fixed width further down.
            tblColumn = New DataColumn("FFH_Gesamtbewertung_Habitatstrukturen")
            tblColumn.DataType = Type.GetType("System.String")
            tblColumn.Caption = "Gesamtbewertung: Habitatstrukturen"
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("FFH_Gesamtbewertung_Arteninventar")
            tblColumn.DataType = Type.GetType("System.String")
            tblColumn.Caption = "Gesamtbewertung: Arteninventar"
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("FFH_Gesamtbewertung_Beeinträchtigungen")
            tblColumn.DataType = Type.GetType("System.String")
            tblColumn.Caption = "Gesamtbewertung: Beeinträchtigungen"
            tblResult.Columns.Add(tblColumn)
            tblColumn = New DataColumn("FFH_Gesamtbewertung_Jahr")
            tblColumn.DataType = Type.GetType("System.String")
            ' With a single period the caption names it, for example the text BerichtszeitraumText
            ' gives for Jahr. With several periods it reads "Gesamtbewertung: Berichtszeitraum".
            tblColumn.Caption = "Gesamtbewertung: " & If(Zeiten.Count = 1, BerichtszeitraumText(Me.Jahr), "Berichtszeitraum")
            tblResult.Columns.Add(tblColumn)

            ID_LRTs.Add(Me.ID_LRT)

            With Me.ProgressBar

                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0

                ' The total for one year is multiplied by the number of periods. The loops advance
                ' one step per UG row and one per Teilfläche row.
                .Properties.Maximum = Me.GetNumTotal(clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Details, ID_LRTs, Me.Jahr, Me.Jahr, True) * Zeiten.Count


            End With

            For iUG As Integer = 0 To clsFFHLRTMonitoring.FFHUGs_LRT.Count - 1

                ' Cancellation is checked per UG, per period and per KBS row. A cancel leaves the
                ' half-filled table unbound and the grid unchanged.
                If Me.CancelRequested Then
                    Call Me.Analysis_Stop()
                    Exit Sub
                End If

                clsFFHUGLRT = clsFFHLRTMonitoring.FFHUGs_LRT(iUG)

                ' Excluded UGs produce no rows and no progress steps.
                If IsUGAusgeschlossen(clsFFHUGLRT.Ort.GUID_Ort) Then
                    Continue For
                End If

                ' Narrows the periods to those that apply to this UG. A UG with none is skipped
                ' entirely and not counted.
                Dim ZeitenUG = UGZeitraeume(clsFFHUGLRT.Ort, Zeiten)

                If ZeitenUG.Count = 0 Then
                    Continue For
                Else
                    LRTCounter += 1

                End If


                ' Child places of the UG. Each one becomes an extra row under every period row of
                ' the UG.
                clsFFHOrtLRT = clsFFHUGLRT.ChildOrte

                For Each Zeit In ZeitenUG

                    If Me.CancelRequested Then
                        Call Me.Analysis_Stop()
                        Exit Sub
                    End If

                    ' Rows.Add() with no arguments appends an empty row and returns it, so the
                    ' fields are set on a row already in the table.
                    rowResult = tblResult.Rows.Add()

                    With rowResult
                        .Item("LRT-Typ") = strLRTTyp
                        Call UGSpaltenFuellen(rowResult, clsFFHUGLRT.Ort)
                        ' An empty Teilfläche name marks the row as the UG row itself.
                        .Item("Name Teilfläche") = ""
                        .Item("Berichtszeitraum") = BerichtszeitraumText(Zeit)

                        If clsFFHUGLRT.Ort.Fundpunkt.HasCoordinates Then
                            Dim point = clsFFHUGLRT.Ort.Fundpunkt.GetCoordinate(Me.EPSG)
                            .Item("xCenter") = point.X
                            .Item("yCenter") = point.Y
                            ' Combines raster and quadrant with a slash, for example raster 1234
                            ' and quadrant 2 give "1234/2".
                            .Item("MTB/MTBQ") = clsFFHUGLRT.Ort.Fundpunkt.TK25Raster & "/" & clsFFHUGLRT.Ort.Fundpunkt.TK25Quadrant
                        End If

                    End With

                    ' KBSLRT des UG ins Ergebnis speichern
                    If Me.IsUseUGBewertungen Then
                        ' UG rows get both rating and value cells, but only when the UG-ratings
                        ' option is on.
                        clsFFHKBSLRTItem = clsFFHUGLRT.FFHKBSLRTItems(Zeit)

                        For Each KBS As DataRow In clsFFHKBSLRTItem.Dataset.Tables(0).Rows

                            If Me.CancelRequested Then
                                Call Me.Analysis_Stop()
                                Exit Sub
                            End If

                            sbZustand.Clear()

                            ' Rating text is built only for the listed data types. For example,
                            ' Bewertung 2 with Bewertung_Gutachterlich 3 gives "B (C)", and only
                            ' Gutachterlich 1 gives "(A)". A 0, null or other code adds nothing.
                            Select Case CInt(NZ(KBS("ID_DataType"), 0))

                                Case clsEnums.eFFHDataType.Anzahlen,
                                clsEnums.eFFHDataType.Deckungen_in_Prozent,
                                clsEnums.eFFHDataType.Prozentanteile,
                                clsEnums.eFFHDataType.Freitext,
                                clsEnums.eFFHDataType.Einzelauswahl,
                                clsEnums.eFFHDataType.Anzahl_Ganzzahl,
                                clsEnums.eFFHDataType.Deckungsgrad_zwischen_2_Werten,
                                clsEnums.eFFHDataType.Prozentsatz_Dezimal,
                                clsEnums.eFFHDataType.Mehrfachauswahl

                                    Select Case CInt(NZ(KBS("Bewertung"), 0))
                                        Case 1 : sbZustand.Append("A")
                                        Case 2 : sbZustand.Append("B")
                                        Case 3 : sbZustand.Append("C")
                                    End Select

                                    Select Case CInt(NZ(KBS("Bewertung_Gutachterlich"), 0))
                                        Case 1 : If sbZustand.Length > 0 Then : sbZustand.Append(" ") : End If : sbZustand.Append("(A)")
                                        Case 2 : If sbZustand.Length > 0 Then : sbZustand.Append(" ") : End If : sbZustand.Append("(B)")
                                        Case 3 : If sbZustand.Length > 0 Then : sbZustand.Append(" ") : End If : sbZustand.Append("(C)")
                                    End Select

                            End Select

                            ' The empty string is written even when no rating applies, but only if
                            ' the criterion passed the column filters above.
                            If KBSHatSpalte(tblResult, KBS) Then
                                rowResult.Item("FFH_Parameter_" & KBSSpalte(KBS)) = sbZustand.ToString
                            End If

                            sbZustand.Clear()

                            ' The value source column depends on the data type. Double values have
                            ' "." replaced by "," for German display, and the percentage types are
                            ' stored as fractions and multiplied by 100, so 0.5 becomes "50".
                            Select Case CInt(NZ(KBS("ID_DataType"), 0))

                                Case clsEnums.eFFHDataType.Freitext : If CStr(NZ(KBS("Wert_Text"), "")).Trim <> "" Then sbZustand.Append(CStr(NZ(KBS("Wert_Text"), "")).Trim)
                                Case clsEnums.eFFHDataType.Listenauswahl, clsEnums.eFFHDataType.Text_Mit_Auswahlliste, clsEnums.eFFHDataType.Einzelauswahl, clsEnums.eFFHDataType.Auswahlfeld, clsEnums.eFFHDataType.Mehrfachauswahl : If CStr(NZ(KBS("Wert_String"), "")).Trim <> "" Then sbZustand.Append(CStr(NZ(KBS("Wert_String"), "")).Trim)
                                Case clsEnums.eFFHDataType.Anzahlen, clsEnums.eFFHDataType.Zahl_Mit_Standardeinheit, clsEnums.eFFHDataType.Ganzzahl, clsEnums.eFFHDataType.Zahl_Text, clsEnums.eFFHDataType.Anzahl_Ganzzahl : If IsNumber(NZ(KBS("Wert_Long"), "")) Then sbZustand.Append(NZ(KBS("Wert_Long"), "").ToString.Trim)
                                Case clsEnums.eFFHDataType.Deckungen_in_Prozent, clsEnums.eFFHDataType.Deckungsgrad, clsEnums.eFFHDataType.Anzahl_Mit_geschätztem_Min_Max, clsEnums.eFFHDataType.Prozentanteil_zwischen_2_Werten, clsEnums.eFFHDataType.Deckungsgrad_zwischen_2_Werten : If IsNumber(NZ(KBS("Wert_Double"), "")) Then sbZustand.Append(NZ(KBS("Wert_Double"), "").ToString.Replace(".", ",").Trim)
                                Case clsEnums.eFFHDataType.Prozentanteile, clsEnums.eFFHDataType.Anzahl_Mit_Einschätzung_Prozent_Gelände, clsEnums.eFFHDataType.Prozentanteile_gesamt_100_Prozent, clsEnums.eFFHDataType.Prozentanteil_Dezimal, clsEnums.eFFHDataType.Prozentsatz_Dezimal : If IsNumber(NZ(KBS("Wert_Double"), "")) Then sbZustand.Append((CDbl_DE(NZ(KBS("Wert_Double"), "")) * 100).ToString.Replace(".", ",").Trim)

                            End Select

                            ' The True argument selects the value column rather than the rating
                            ' column.
                            If KBSHatSpalte(tblResult, KBS, True) Then
                                rowResult.Item("FFH_Parameter_Wert_" & KBSSpalte(KBS)) = sbZustand.ToString
                            End If
                        Next

                    End If


                    ' Overall ratings per group are computed by the UG for this period and stored
                    ' as display text, independent of the two option flags.
                    Dim KBSUG As clsFFHKBSLRTItems = clsFFHUGLRT.Standardbewertung(Zeit, clsEnums.eKBSLRTGruppe.Habitatstrukturen)

                    rowResult.Item("FFH_Gesamtbewertung_Habitatstrukturen") = KBSUG.Bewertung_Text

                    KBSUG = clsFFHUGLRT.Standardbewertung(Zeit, clsEnums.eKBSLRTGruppe.Arteninventar)

                    rowResult.Item("FFH_Gesamtbewertung_Arteninventar") = KBSUG.Bewertung_Text

                    KBSUG = clsFFHUGLRT.Standardbewertung(Zeit, clsEnums.eKBSLRTGruppe.Beeinträchtigungen)

                    rowResult.Item("FFH_Gesamtbewertung_Beeinträchtigungen") = KBSUG.Bewertung_Text

                    KBSUG = clsFFHUGLRT.Standardbewertung(Zeit, clsEnums.eKBSLRTGruppe.Jahr)

                    rowResult.Item("FFH_Gesamtbewertung_Jahr") = KBSUG.Bewertung_Text

                    ' One progress step per UG row. DoEvents lets the UI repaint and process
                    ' input, such as a cancel request, during the loop.
                    With Me.ProgressBar
                        .Position += .Properties.Step
                        .Refresh()
                    End With

                    System.Windows.Forms.Application.DoEvents()


                    ' A UG without Teilflächen only gets its own row for each period.
                    If Not clsFFHOrtLRT.Count > 0 Then
                        Continue For
                    End If

                    ' Each Teilfläche gets a row per period of its UG, with the UG columns
                    ' repeated. Rating and Gesamtbewertung cells stay empty on these rows.
                    For iKartierung As Integer = 0 To clsFFHOrtLRT.Count - 1

                        clsFFHTeilflaecheLRT = clsFFHOrtLRT.Item(iKartierung)


                        rowResult = tblResult.Rows.Add()

                        With rowResult
                            .Item("LRT-Typ") = strLRTTyp
                            Call UGSpaltenFuellen(rowResult, clsFFHUGLRT.Ort)
                            .Item("Name Teilfläche") = clsFFHTeilflaecheLRT.Ort.Ortsbezeichnung
                            .Item("Berichtszeitraum") = BerichtszeitraumText(Zeit)

                            If clsFFHTeilflaecheLRT.Ort.Fundpunkt.HasCoordinates Then
                                Dim point = clsFFHTeilflaecheLRT.Ort.Fundpunkt.GetCoordinate(Me.EPSG)
                                .Item("xCenter") = point.X
                                .Item("yCenter") = point.Y
                                .Item("MTB/MTBQ") = clsFFHTeilflaecheLRT.Ort.Fundpunkt.TK25Raster & "/" & clsFFHTeilflaecheLRT.Ort.Fundpunkt.TK25Quadrant
                            End If

                        End With


                        ' KBSLRT des TG ins Ergebnis speichern
                        If Me.IsUseTGInfos Then
                            ' The flags are set before Dataset is read, matching the template pass
                            ' that created these columns.
                            clsFFHKBSLRTItem = clsFFHTeilflaecheLRT.FFHKBSLRTItems(Zeit)
                            clsFFHKBSLRTItem.UseZusatzInfoTG = True
                            clsFFHKBSLRTItem.AddZusatzInfo = True

                            For Each KBS As DataRow In clsFFHKBSLRTItem.Dataset.Tables(0).Rows

                                If Me.CancelRequested Then
                                    Call Me.Analysis_Stop()
                                    Exit Sub
                                End If

                                ' Only criteria that got a value column from the template are
                                ' written; all others are skipped.
                                If Not KBSHatSpalte(tblResult, KBS, True) Then
                                    Continue For
                                End If

                                ' Only these four data types produce a cell on Teilfläche rows;
                                ' any other type leaves it DBNull. For example, Prozentanteil_Text
                                ' 0.5 becomes "50 %".
                                Select Case CInt(NZ(KBS("ID_DataType"), 0))

                                    Case clsEnums.eFFHDataType.Zahl_zwischen_2_Werten : If IsNumber(NZ(KBS("Wert_Double"), "")) Then rowResult.Item("FFH_Parameter_Wert_" & KBSSpalte(KBS)) = CDbl_DE(NZ(KBS("Wert_Double"), "")).ToString.Replace(".", ",")
                                    Case clsEnums.eFFHDataType.Anzahl_Text : If IsNumber(NZ(KBS("Wert_Long"), "")) Then rowResult.Item("FFH_Parameter_Wert_" & KBSSpalte(KBS)) = CInt(NZ(KBS("Wert_Long"), "")).ToString
                                    Case clsEnums.eFFHDataType.Prozentanteil_Text : If IsNumber(NZ(KBS("Wert_Double"), "")) Then rowResult.Item("FFH_Parameter_Wert_" & KBSSpalte(KBS)) = (CDbl_DE(NZ(KBS("Wert_Double"), "")) * 100).ToString.Replace(".", ",") & " %"
                                    Case clsEnums.eFFHDataType.Textfeld : rowResult.Item("FFH_Parameter_Wert_" & KBSSpalte(KBS)) = CStr(NZ(KBS("Wert_String"), "")).Trim

                                End Select

                            Next

                        End If

                        ' One progress step per Teilfläche row, matching the per-row count used
                        ' for the maximum.
                        With Me.ProgressBar
                            .Position += .Properties.Step
                            .Refresh()
                        End With

                        System.Windows.Forms.Application.DoEvents()

                    Next

                Next

            Next


            ' Binding, styling and sorting happen inside BeginUpdate/EndUpdate so the grid
            ' refreshes once.
            Me.GridControl.BeginUpdate()

            If Me._IsFirstLoad Then
                ' Das DataSource-property der GridView muss mindestens einmal auf 
                ' ein Dataset gesetzt werden, damit alle Formatierungen rund 
                ' ums Grid aktualisiert werden. Ansonsten in der Grid-View z.B. 
                ' kein Colums-Menu möglich.

                Dim masterDaten As New clsMasterData(Me._App, eMasterData.ReportDesigner)
                Me.GridControl.DataSource = masterDaten.Dataset.Tables(0)

                Me.GridControl.DataSource = Nothing
                ' The flag makes the dummy binding happen only once per control instance.
                Me._IsFirstLoad = False
            End If

            ' The style is applied before SetDataSource, so it is in place when the new columns
            ' are created.
            Me.SetGridStyle()
            Me.GridControl.SetDataSource(tblResult, False, True)


            ' Spaltenbreiten der Werte- überschreiben:
            For Each colName In Me.GridControl.SpaltenNamenAlle

                ' The prefix covers both rating and value columns, so every dynamic parameter
                ' column gets width 120.
                If colName.StartsWith("FFH_Parameter_") Then
                    Me.GridControl.SpalteBreite(colName) = 120
                End If

            Next


            ' Sorting is cleared first, then applied by LRT type, study area, period and
            ' Teilfläche name, in that order.
            Call Me.GridControl.SortierungAufheben()
            Call Me.GridControl.SortierenNach("LRT-Typ", False, True)
            Call Me.GridControl.SortierenNach("Name Untersuchungsgebiet", False, True)
            Call Me.GridControl.SortierenNach("Berichtszeitraum", False, True)
            Call Me.GridControl.SortierenNach("Name Teilfläche", False, True)

            Me.GridControl.EndUpdate(True)

            ' Automatic width fitting runs after EndUpdate, once the columns and their data exist.
            Me.GridControl.SpaltenbreitenAutomatischAnpassen(400)

            Call Me.GridControl.Refresh()

            ' Normal completion ends the analysis the same way the cancel paths do.
            Call Me.Analysis_Stop()

        End Sub

#End Region

    End Class

End Namespace
