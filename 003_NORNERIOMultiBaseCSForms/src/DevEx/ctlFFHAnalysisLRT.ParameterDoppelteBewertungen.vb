' Takes the choices from a selector into the control's own parameter properties, checks them for
' each analysis tool, and hands off to the matching DoTool_ routine; it also holds the
' duplicate-ratings routine itself. Ausfuehren first copies the selector through
' ParameterUebernehmen and then runs at most one tool, chosen by SelectedTool. In its Finally
' block it calls Analysis_Stop if _DoWork is still set. EingabenGueltig and Hinweis form a
' separate check: it shows a warning and returns False at the first missing input.
' DoTool_Doppelte_Bewertungen builds a query for the database in use that finds ratings stored
' more than once, labels each row and shows the rows in the grid.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.MultiBaseCS.UserControls.DevEx

Namespace DevEx
Partial Public Class ctlFFHAnalysisLRT
    Inherits ctlBase

#Region "Eigenschaften"


#End Region

#Region "Parameter"

    ''' <summary>
    ''' Copies each selector value into a property of the control, because the DoTool_ routines and
    ''' EingabenGueltig read their inputs from the control, not from the selector.
    ''' </summary>
    Private Sub ParameterUebernehmen(oAuswahl As FFHLRT_Analysis_Selector)

        Mode = oAuswahl.Mode
        GUID_Ort = oAuswahl.GUID_Ort

        IsUsePartPlaces = oAuswahl.IsUsePartPlaces
        IsUseRatings_Year = oAuswahl.IsUseRatingYear
        IsUseUGBewertungen = oAuswahl.IsUseUGBewertungen
        IsUseTGInfos = oAuswahl.IsUseTGInfos

        EPSG = oAuswahl.EPSG
        EndJahr = oAuswahl.Endjahr
        StartJahr = oAuswahl.Startjahr

        SanKeyMode = oAuswahl.SanKeyMode
        Jahr = oAuswahl.Jahr
        ID_LRT = oAuswahl.ID_LRT

        Ratings = oAuswahl.Ratings
        BioGeoReg = oAuswahl.BioGeoReg
        Bundesland = oAuswahl.Bundesland
        Orte = oAuswahl.Orte

        ' Besides copying, this resets state kept per run: _ErloscheneOrte goes back to Nothing,
        ' _UGOrte is emptied and CancelRequested is cleared, so nothing from an earlier run
        ' carries into this one.
        IsErloscheneEinbeziehen = oAuswahl.IsErloscheneEinbeziehen
        _ErloscheneOrte = Nothing
        _UGOrte.Clear()
        CancelRequested = False

        Gruppen = oAuswahl.Gruppen
        Merkmal = oAuswahl.Merkmal
        Gruppierung = oAuswahl.Gruppierung

    End Sub


    ''' <summary>
    ''' Checks the copied parameters for the given tool and returns True only when no check fires.
    ''' Each failing check shows its warning through Hinweis and returns False at once, so only the
    ''' first problem is reported.
    ''' </summary>
    Private Function EingabenGueltig(nTool As clsEnums.eFFHLRTAnalysisTool, oEigentuemer As IWin32Window) As Boolean

        ' Every tool except Doppelte_Bewertungen, XML_Erros and ABC_Auswertung needs a non-zero
        ' ID_LRT.
        If nTool <> clsEnums.eFFHLRTAnalysisTool.Doppelte_Bewertungen AndAlso
           nTool <> clsEnums.eFFHLRTAnalysisTool.XML_Erros AndAlso
           nTool <> clsEnums.eFFHLRTAnalysisTool.ABC_Auswertung AndAlso
           ID_LRT = 0 Then
            Return Hinweis(oEigentuemer, "Kein Lebensraumtyp ausgewählt", "Bitte wählen Sie einen Lebensraumtyp aus.")
        End If

        Select Case nTool
            Case clsEnums.eFFHLRTAnalysisTool.Bewertungsverlauf
                ' Places that IsUGAusgeschlossen rejects do not count here, so a list whose
                ' entries are all excluded fails just like an empty one.
                If Not Orte.Where(Function(sGUID As String) Not IsUGAusgeschlossen(sGUID)).Any Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte haken Sie mindestens ein Untersuchungsgebiet an.")

            Case clsEnums.eFFHLRTAnalysisTool.LRTArtenliste
                If StartJahr = 0 OrElse EndJahr = 0 Then Return Hinweis(oEigentuemer, "Kein Zeitraum angegeben", "Bitte wählen Sie ein Jahr oder einen Berichtszeitraum aus.")

            Case clsEnums.eFFHLRTAnalysisTool.Bestandsentwicklung, clsEnums.eFFHLRTAnalysisTool.Sankey
                ' Only the count matters here: excluded places still count, unlike in the
                ' Bewertungsverlauf case.
                If Orte.Count = 0 Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.")

            Case clsEnums.eFFHLRTAnalysisTool.Anzahl_UGs_Flaechen
                If Ratings.Count = 0 Then Return Hinweis(oEigentuemer, "Kein Erhaltungszustand ausgewählt", "Bitte wählen Sie mindestens einen Erhaltungszustand aus.")
                If BioGeoReg.Count = 0 Then Return Hinweis(oEigentuemer, "Keine Biogeographische Region ausgewählt", "Bitte wählen Sie mindestens eine Biogeographische Region aus.")

            Case clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Details
                If Jahr = 0 Then Return Hinweis(oEigentuemer, "Kein Zeitraum ausgewählt", "Bitte wählen Sie einen Zeitraum aus.")
                If EPSG = 0 Then Return Hinweis(oEigentuemer, "Kein Projektionssystem ausgewählt", "Bitte wählen Sie ein Projektionssystem aus.")

            Case clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                If EPSG = 0 Then Return Hinweis(oEigentuemer, "Kein Projektionssystem ausgewählt", "Bitte wählen Sie ein Projektionssystem aus.")

            Case clsEnums.eFFHLRTAnalysisTool.Datenausgabe_Bewertungen
                ' Because of the Trim, a GUID_Ort made only of whitespace counts as empty.
                If GUID_Ort.Trim() = "" Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte wählen Sie ein Untersuchungsgebiet aus.")
            Case clsEnums.eFFHLRTAnalysisTool.Datenqualitaet
                If Orte.Count = 0 Then Return Hinweis(oEigentuemer, "Kein Untersuchungsgebiet ausgewählt", "Bitte wählen Sie mindestens ein Untersuchungsgebiet aus.")
                ' Any Jahr below 1753, including 0, is rejected.
                If Jahr < 1753 Then Return Hinweis(oEigentuemer, "Kein Zeitraum angegeben", "Bitte geben Sie einen Zeitraum an.")
        End Select

        ' Tools with no Case of their own, Doppelte_Bewertungen among them, pass once the first
        ' check is done.
        Return True

    End Function

    ''' <summary>
    ''' Shows a warning dialog using the app title and always returns False, so a caller can write
    ''' Return Hinweis(...) to report and fail in one step.
    ''' </summary>
    Private Function Hinweis(oEigentuemer As IWin32Window, sTitel As String, sText As String) As Boolean

        clsTaskDialog.ZeigeMeldung(oEigentuemer, sTitel, sText, _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        Return False

    End Function

#End Region


    ''' <summary>
    ''' A Nothing selector is ignored. Otherwise the parameters are copied first, because every
    ''' DoTool_ routine reads them from the control.
    ''' </summary>
    Public Sub Ausfuehren(oAuswahl As FFHLRT_Analysis_Selector)

        If oAuswahl Is Nothing Then Exit Sub

        ParameterUebernehmen(oAuswahl)

        Try
            Select Case oAuswahl.SelectedTool
                Case clsEnums.eFFHLRTAnalysisTool.Anzahl_UGs_Flaechen
                    DoTool_Anzahl_UG_Flaechen()

                Case clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Zeitraum
                    DoTool_LRT_Jahr_Zeitraum()

                Case clsEnums.eFFHLRTAnalysisTool.Bestandsentwicklung
                    DoTool_Bestandsentwicklung()

                Case clsEnums.eFFHLRTAnalysisTool.Datenausgabe_Bewertungen
                    DoTool_Datenausgabe_Bewertungen()

                Case clsEnums.eFFHLRTAnalysisTool.Datenqualitaet
                    DoTool_Datenqualitaet()

                Case clsEnums.eFFHLRTAnalysisTool.Doppelte_Bewertungen
                    DoTool_Doppelte_Bewertungen()

                Case clsEnums.eFFHLRTAnalysisTool.LRT_Jahr_Details
                    DoTool_LRT_Jahr_Details()

                Case clsEnums.eFFHLRTAnalysisTool.XML_Erros
                    DoTool_XML_Erros()

                Case clsEnums.eFFHLRTAnalysisTool.Sankey
                    DoTool_Sankey()

                Case clsEnums.eFFHLRTAnalysisTool.ABC_Auswertung
                    DoTool_ABC_Auswertung()

                Case clsEnums.eFFHLRTAnalysisTool.Bewertungsverlauf
                    DoTool_Bewertungsverlauf()

                Case clsEnums.eFFHLRTAnalysisTool.LRTArtenliste
                    DoTool_LRT_Artenliste()

            End Select
        Finally
            ' This runs even when a tool throws, and the exception still propagates; Analysis_Stop
            ' is called only if _DoWork is still True at that point.
            If _DoWork Then Analysis_Stop()
        End Try

    End Sub

    ''' <summary>
    ''' Lists the cases where the same criterion (ID_KBSLRT) was stored more than once for the same
    ''' ID_LRT, place and year, within the years that GetFFHDataPeriodJahrInSQL returns for Jahr,
    ''' and shows them in the grid.
    ''' </summary>
    Public Sub DoTool_Doppelte_Bewertungen()

        Dim sbSQL As New StringBuilder

        ' Does nothing while _DoWork is set or when there is no database connection; both checks
        ' come before Analysis_Start.
        If _DoWork Then Exit Sub
        If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Analysis_Start()

        Select Case Application.Database.DBMS

            Case Enums.eDBMS.SQLite

                ' Inner query A groups ratings by criterion, ID_LRT, place and year. These are the
                ' group keys, so the MIN calls just return each group's values, while Anzahl
                ' counts the rows per group. The outer query adds names and place identifiers and
                ' keeps only groups with Anzahl > 1. Example: two rows with the same ID_KBSLRT,
                ' place, ID_LRT and year give Anzahl 2 and appear once in the result. Zeitraum and
                ' Gruppe are selected as empty strings, and the loop below fills them.
                sbSQL.Append("SELECT tblFFHLRT.Bezeichnung AS Bezeichnung, A.ID_KBSLRT AS ID_KBSLRT, A.Jahr AS Jahr, '' AS Zeitraum, tblGeometrie.Ortsbezeichnung, tblGeometrie.Synonyme AS UG_Synonyme, tblGeometrie.ID_Ort_FFH_BfN AS UG_Kennung_BfN, tblGeometrie.ID_Ort_FFH_Land AS UG_Kennung_Land, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_LRT AS ID_LRT, tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe FROM (")
                sbSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(tblFFHLRTBewertung.ID_KBSLRT) AS ID_KBSLRT, MIN(tblFFHLRTBewertung.Jahr) AS Jahr, MIN(tblFFHLRTBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHLRTBewertung.ID_KBSLRT) AS Anzahl FROM tblFFHLRTBewertung ")
                sbSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                sbSQL.Append($"WHERE tblFFHLRTBewertung.Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr)}) ")
                sbSQL.Append("GROUP BY tblFFHLRTBewertung.ID_KBSLRT, tblFFHLRTBewertung.ID_LRT, tblFFHLRTBewertung.GUID_Ort, tblFFHLRTBewertung.Jahr) A ")
                sbSQL.Append("INNER JOIN tblFFHKBSLRT ON A.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                sbSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = tblGeometrie.GUID_Ort ")
                sbSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT = tblFFHLRT.ID_LRT ")
                sbSQL.Append("WHERE A.Anzahl > 1 ")
                sbSQL.Append("ORDER BY tblFFHLRT.Bezeichnung, Jahr, Ortsbezeichnung, ID_KBSLRTGruppe")

            Case Enums.eDBMS.PostgreSQL

                sbSQL.Append("SELECT tblFFHLRT.Bezeichnung AS Bezeichnung, A.ID_KBSLRT AS ID_KBSLRT, A.Jahr AS Jahr, '' AS Zeitraum, tblGeometrie.Ortsbezeichnung, tblGeometrie.Synonyme AS UG_Synonyme, tblGeometrie.ID_Ort_FFH_BfN AS UG_Kennung_BfN, tblGeometrie.ID_Ort_FFH_Land AS UG_Kennung_Land, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_LRT AS ID_LRT, tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe FROM (")
                ' For PostgreSQL, GUID_Ort is cast to VARCHAR(36) before MIN, and the join below
                ' casts tblGeometrie.GUID_Ort as well, so both sides of the comparison are text.
                sbSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(tblFFHLRTBewertung.ID_KBSLRT) AS ID_KBSLRT, MIN(tblFFHLRTBewertung.Jahr) AS Jahr, MIN(CAST(tblFFHLRTBewertung.GUID_Ort AS VARCHAR(36))) AS GUID_Ort, COUNT(tblFFHLRTBewertung.ID_KBSLRT) AS Anzahl FROM tblFFHLRTBewertung ")
                sbSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                sbSQL.Append($"WHERE tblFFHLRTBewertung.Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr)}) ")
                sbSQL.Append("GROUP BY tblFFHLRTBewertung.ID_KBSLRT, tblFFHLRTBewertung.ID_LRT, tblFFHLRTBewertung.GUID_Ort, tblFFHLRTBewertung.Jahr) A ")
                sbSQL.Append("INNER JOIN tblFFHKBSLRT ON A.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                sbSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = CAST(tblGeometrie.GUID_Ort AS VARCHAR(36)) ")
                sbSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT = tblFFHLRT.ID_LRT ")
                sbSQL.Append("WHERE A.Anzahl > 1 ")
                sbSQL.Append("ORDER BY tblFFHLRT.Bezeichnung, Jahr, Ortsbezeichnung, ID_KBSLRTGruppe")

            Case Enums.eDBMS.SQLServer

                sbSQL.Append("SELECT tblFFHLRT.Bezeichnung AS Bezeichnung, A.ID_KBSLRT AS ID_KBSLRT, A.Jahr AS Jahr, '' AS Zeitraum, tblGeometrie.Ortsbezeichnung, tblGeometrie.Synonyme AS UG_Synonyme, tblGeometrie.ID_Ort_FFH_BfN AS UG_Kennung_BfN, tblGeometrie.ID_Ort_FFH_Land AS UG_Kennung_Land, '' AS Gruppe, A.GUID_Ort AS GUID_Ort, A.ID_LRT AS ID_LRT, tblFFHKBSLRT.Kriterium AS Kriterium, tblFFHKBSLRT.ID_KBSLRTGruppe AS ID_KBSLRTGruppe FROM (")
                sbSQL.Append("SELECT MIN(tblFFHLRTBewertung.ID_LRT) AS ID_LRT, MIN(tblFFHLRTBewertung.ID_KBSLRT) AS ID_KBSLRT, MIN(tblFFHLRTBewertung.Jahr) AS Jahr, MIN(tblFFHLRTBewertung.GUID_Ort) AS GUID_Ort, COUNT(tblFFHLRTBewertung.ID_KBSLRT) AS Anzahl FROM tblFFHLRTBewertung ")
                sbSQL.Append("INNER JOIN tblFFHKBSLRT ON tblFFHLRTBewertung.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                sbSQL.Append($"WHERE tblFFHLRTBewertung.Jahr IN ({_App.NetObjects.Functions.GetFFHDataPeriodJahrInSQL(Jahr)}) ")
                sbSQL.Append("GROUP BY tblFFHLRTBewertung.ID_KBSLRT, tblFFHLRTBewertung.ID_LRT, tblFFHLRTBewertung.GUID_Ort, tblFFHLRTBewertung.Jahr) A ")
                sbSQL.Append("INNER JOIN tblFFHKBSLRT ON A.ID_KBSLRT = tblFFHKBSLRT.ID_KBSLRT ")
                ' For SQL Server, MIN takes the GUID_Ort column as it is, but the join still casts
                ' tblGeometrie.GUID_Ort to VARCHAR(36) before comparing.
                sbSQL.Append("INNER JOIN tblGeometrie ON A.GUID_Ort = CAST(tblGeometrie.GUID_Ort AS VARCHAR(36)) ")
                sbSQL.Append("INNER JOIN tblFFHLRT ON A.ID_LRT = tblFFHLRT.ID_LRT ")
                sbSQL.Append("WHERE A.Anzahl > 1 ")
                sbSQL.Append("ORDER BY tblFFHLRT.Bezeichnung, Jahr, Ortsbezeichnung, ID_KBSLRTGruppe")

            Case Else

                ' Any other DBMS gets no query, and the method returns before the grid is touched.
                Exit Sub

        End Select

        ' The grid replaces the Sankey diagram as the visible output, and Refresh repaints the
        ' control before the query runs.
        GridControl.Visible = True

        SankeyDiagramControl.Visible = False

        Refresh()

        GridControl.BeginUpdate()


        ' Only on the first run, the grid is bound to the first table of the Dateninhalte master
        ' data and then unbound again. _IsFirstLoad makes this happen once per control instance.
        If _IsFirstLoad Then

            Dim oDatenhaltung As New clsMasterData(_App, clsEnums.eMasterData.Dateninhalte)

            GridControl.DataSource = oDatenhaltung.Dataset.Tables(0)
            GridControl.DataSource = Nothing
            _IsFirstLoad = False

        End If

        Dim oPKs As DataSet = _App.Database.GetDataset(sbSQL.ToString)

        ' If no DataSet comes back, the update begun above is ended and the analysis stopped
        ' before leaving, so the grid is not left inside BeginUpdate.
        If oPKs Is Nothing Then
            GridControl.EndUpdate(True)
            Analysis_Stop()
            Exit Sub
        End If

        For Each oRow As DataRow In oPKs.Tables(0).Rows

            ' NZ turns a null group id into 0, so such rows get Zusatzinformationen. Ids outside 0
            ' to 3 keep the empty Gruppe from the query.
            Select Case CInt(NZ(oRow("ID_KBSLRTGruppe"), 0))

                Case 0

                    oRow.Item("Gruppe") = "Zusatzinformationen"

                Case 1

                    oRow.Item("Gruppe") = "Habitatstrukturen"

                Case 2

                    oRow.Item("Gruppe") = "Arteninventar"

                Case 3

                    oRow.Item("Gruppe") = "Beeinträchtigungen"

            End Select

            ' Builds the period text from Jahr. In VB, + binds more tightly than &, so each bound
            ' is increased by one before the strings are joined. If the two functions returned
            ' 2012 and 2018, the cell would read "2013 - 2019".
            oRow.Item("Zeitraum") = _App.NetObjects.Functions.GetFFHDataPeriodStartJahr(NZ(CInt(oRow.Item("Jahr")), 0)) + 1 & " - " & _App.NetObjects.Functions.GetFFHDataPeriodEndJahr(NZ(CInt(oRow.Item("Jahr")), 0)) + 1

        Next

        SetGridStyle()

        ' After binding, the columns used only for grouping or joining are hidden, and the
        ' remaining identifier columns get readable headers.
        GridControl.SetDataSource(oPKs.Tables(0), False, True)
        GridControl.SpalteSichtbar("ID_KBSLRTGruppe") = False
        GridControl.SpalteSichtbar("ID_KBSLRT") = False
        GridControl.SpalteSichtbar("Jahr") = False
        GridControl.SpalteSichtbar("GUID_Ort") = False
        GridControl.SpalteUeberschrift("UG_Synonyme") = "Synonyme"
        GridControl.SpalteUeberschrift("UG_Kennung_BfN") = "Kennung BfN"
        GridControl.SpalteUeberschrift("UG_Kennung_Land") = "Kennung Land"
        GridControl.SpalteSichtbar("ID_LRT") = False
        GridControl.SpalteUeberschrift("Bezeichnung") = "Lebensraumtyp"

        ' Pairs with BeginUpdate above. Column widths are adjusted only after the update has
        ' ended.
        GridControl.EndUpdate(True)
        GridControl.SpaltenbreitenAutomatischAnpassen(400)

        GridControl.Refresh()

        ' This is the normal end of the routine; the exit for a missing DataSet also calls
        ' Analysis_Stop.
        Analysis_Stop()

    End Sub

End Class
End Namespace
