' Builds the result tables for three analysis tools (observations, assessments and data quality)
' for the selected species, year and places, and exports the visible chart as a PNG file. Each
' tool method runs the same sequence: it checks _DoWork, the database connection and
' EingabenGueltig, calls Analysis_Start, and hides the Sankey diagram in favour of the grid. It
' then fills a DataTable and finishes with BeginUpdate, a one-time master-data binding guarded by
' _IsFirstLoad, SetGridStyle, SetDataSource, EndUpdate, column-width fitting, Refresh and
' Analysis_Stop. The methods share the control's state: ID_Art, Jahr, GUID_Ort or Orte, the
' ProgressBar, CancelRequested and the _IsFirstLoad flag, which only the first run consumes. The
' export picks the _Verlauf chart or the Sankey diagram, depending on which one is showing.
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Security.Cryptography
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Interfaces
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports NORNERIO.Standard.WebTile
Imports DevExpress.Pdf
Imports DevExpress.Utils

Namespace DevEx

    Partial Public Class ctlFFHAnalysis
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase


#Region "Member"

#End Region

#Region "Tool: Beobachtungen / Bewertungen"

        ''' <summary>
        ''' Lists the raw observations of the selected year for the selected place, optionally
        ''' together with its child places, by configuring ClsBeobachtungen with a WHERE filter and
        ''' showing the dataset it returns.
        ''' </summary>
        Public Sub DoTool_Datenausgabe_Beobachtungen()

            Dim objArt As ClsArt
            Dim objBeob As ClsBeobachtungen = Nothing
            Dim objData As DataSet = Nothing
            Dim Orte As String = ""
            Dim PartOrte As String = ""

            ' These early exits happen before Analysis_Start, so they leave the UI untouched and
            ' need no matching Analysis_Stop.
            If _DoWork = True Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            If EingabenGueltig(eFFHAnalysisTool.ToolBeobachtungen, Nothing) = False Then Exit Sub

            Me.Analysis_Start()
            Me.SankeyDiagramControl.Visible = False
            Me.GridControl.Visible = True

            objArt = New ClsArt(_App, Me.ID_Art)

            ' Orte becomes the list used inside the SQL IN clause. When part places are enabled
            ' and GetAllChildOrte returns a non-blank string, the formatted child list is appended
            ' after the own place, separated by a comma. Otherwise, in both remaining cases, only
            ' the own place is used.
            If Me.IsUsePartPlaces = True Then

                PartOrte = _App.NetObjects.Functions.GetAllChildOrte(Me.GUID_Ort, _App, False, False)

                If PartOrte.Trim <> "" Then

                    ' The own GUID and the whole child string are each passed through FormatGUID
                    ' with "," as separator, and the two results are joined with one more comma.
                    Orte = clsGlobalFunctions.FormatGUID(Me.GUID_Ort, _App.Database.OLEDBConnection, ",", True) & "," & clsGlobalFunctions.FormatGUID(PartOrte, _App.Database.OLEDBConnection, ",", True)

                Else

                    Orte = clsGlobalFunctions.FormatGUID(Me.GUID_Ort, _App.Database.OLEDBConnection, ",", True)

                End If

            Else

                Orte = clsGlobalFunctions.FormatGUID(Me.GUID_Ort, _App.Database.OLEDBConnection, ",", True)

            End If

            'Standards festlegen
            objBeob = New ClsBeobachtungen(_App)
            With objBeob
                .DatasetTyp = ClsBeobachtungen.eDatasetTyp.MonitorBeobachtungen

                ' Example: with Jahr 2020 the filter reads "tblDaten.Jahr=2020 AND
                ' tblDaten.GUID_Ort IN (<formatted GUIDs>)", so only rows whose place is in the
                ' Orte list are returned.
                .WhereClause = "tblDaten.Jahr=" & CStr(Me.Jahr) & " AND tblDaten.GUID_Ort IN (" & Orte & ")"

                ' Dataset is read only after DatasetTyp and WhereClause have both been assigned.
                objData = .Dataset

            End With

            ' Grid changes are bracketed by BeginUpdate and EndUpdate(True); the style and the
            ' data source are set in between.
            GridControl.BeginUpdate()

            'Benutzerdefinierte Einstellungen laden
            If _IsFirstLoad = True Then

                ' On the first run only, the grid is bound to the AnalyseFelder master-data table
                ' and unbound again at once. Clearing _IsFirstLoad makes the other tool methods
                ' skip this step as well, because they test the same flag.
                Dim Data As clsMasterData

                Data = New clsMasterData(_App, eMasterData.AnalyseFelder)
                GridControl.DataSource = Data.Dataset.Tables(0)
                GridControl.DataSource = Nothing

                _IsFirstLoad = False

            End If

            'Grid-Layout setzen
            Me.SetGridStyle()

            'Daten zuordnen
            GridControl.SetDataSource(objData.Tables(0), False, True)

            ' The grid shows the first table of the returned dataset.
            GridControl.EndUpdate(True)

            'Spaltenbreiten soweit wie möglich anpassen
            GridControl.SpaltenbreitenAutomatischAnpassen(400)

            ' Analysis_Stop closes the Analysis_Start bracket opened after the guards.
            Me.GridControl.Refresh()

            Me.Analysis_Stop()

        End Sub

        ''' <summary>
        ''' Builds a six-column text table with one row per assessment item of the place for the
        ''' year. Four fixed summary rows follow: population, habitat quality, impairments and the
        ''' overall rating, each taken from Standardbewertung.
        ''' </summary>
        Public Sub DoTool_Datenausgabe_Bewertungen()

            Dim objArt As ClsArt
            Dim objData As DataTable
            Dim objBew As ClsFFHKBSItems
            Dim objNewRow As DataRow
            Dim objOrt As ClsFFHMonitoringOrt
            Dim objSBStaticField As DataColumn
            Dim objSBStaticFieldRow As DataRow
            Dim objPartOrte As ClsFFHMonitoringOrte = Nothing
            Dim s As String

            If _DoWork = True Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            If EingabenGueltig(eFFHAnalysisTool.ToolBewertungen, Nothing) = False Then Exit Sub

            ' The year text is computed once and written into the Jahr column of every row.
            s = CStr(Me.Jahr)

            Me.Analysis_Start()
            Me.SankeyDiagramControl.Visible = False
            ' The species object supplies DisplayText for the Artbezeichnung column of every row.
            Me.GridControl.Visible = True

            'eigentlich nicht nötig (dient aber so nur der Prüfung, ob die Art evtl. nicht mehr vorhanden ist oder kein FFH-Monitoring-Ort ist)
            objArt = New ClsArt(_App, Me.ID_Art)

            'Datastore erstellen
            objData = New DataTable

            'Felder definieren
            objSBStaticField = New DataColumn("Artbezeichnung")
            objSBStaticField.DataType = Type.GetType("System.String")
            objData.Columns.Add(objSBStaticField)

            objSBStaticField = New DataColumn("Jahr")
            objSBStaticField.DataType = Type.GetType("System.String")
            objData.Columns.Add(objSBStaticField)

            objSBStaticField = New DataColumn("Name Untersuchungsgebiet")
            objSBStaticField.DataType = Type.GetType("System.String")
            objData.Columns.Add(objSBStaticField)

            'Feld Kriterium + Bewertung + Wert
            objSBStaticField = New DataColumn("Bewertungsmerkmal")
            objSBStaticField.DataType = Type.GetType("System.String")
            objData.Columns.Add(objSBStaticField)

            objSBStaticField = New DataColumn("Bewertung")
            objSBStaticField.DataType = Type.GetType("System.String")
            objData.Columns.Add(objSBStaticField)

            objSBStaticField = New DataColumn("Wert")
            objSBStaticField.DataType = Type.GetType("System.String")
            objData.Columns.Add(objSBStaticField)

            'Prüfen, ob Einzelorte oder Teilorte
            objOrt = New ClsFFHMonitoringOrt(_App, Me.ID_Art, Me.Mode, Me.GUID_Ort)

            If Me.IsUsePartPlaces = True Then objPartOrte = objOrt.ChildOrte

            'Monitoringparameter DS
            objBew = objOrt.FFHKBSItems(Me.Jahr)

            ' The bar gets one step per item row plus four steps for the summary rows. Example: 10
            ' items give Maximum 14, and the position reaches 14 after the last summary step.
            With Me.ProgressBar
                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0
                .Properties.Maximum = objBew.Dataset.Tables(0).Rows.Count + 4
            End With

            For Each objSBStaticFieldRow In objBew.Dataset.Tables(0).Rows

                ' Cancellation is checked before each item. On cancel the partly built table is
                ' dropped, the grid keeps its previous content, and Analysis_Stop is still called.
                If Me.CancelRequested = True Then Me.Analysis_Stop() : Exit Sub

                Me.ProgressBar.Position += Me.ProgressBar.Properties.Step
                Me.ProgressBar.Refresh()
                ' DoEvents lets the UI handle pending messages between items, so a cancel request
                ' made in the UI can be picked up at the next check.
                System.Windows.Forms.Application.DoEvents()

                ' Three cases are decided on the values read through NZ with 0 as fallback. If
                ' both ratings are 0, "- keine Angabe -" is written. If the expert rating is 0 or
                ' equals Bewertung, the plain texts are written. Otherwise the expert text is
                ' added in brackets. Example: Bewertung 0 with expert rating 2 fails the first two
                ' tests and lands in the bracketed branch.
                If CInt(clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung"), 0)) = 0 AndAlso CInt(clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung_Gutachterlich"), 0)) = 0 Then  'negativ

                    objNewRow = objData.Rows.Add

                    With objNewRow

                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = s

                        ' Every row is given objOrt.Ort, the selected place, even when child
                        ' places were loaded.
                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Kriterium"), "")
                        .Item("Bewertung") = "- keine Angabe -"
                        .Item("Wert") = ""

                    End With

                ElseIf CInt(clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung_Gutachterlich"), 0)) = 0 OrElse CInt(clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung_Gutachterlich"), 0)) = CInt(clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung"), 0)) Then 'ohne gutacherliche Einschätzung

                    ' The expert rating is absent or agrees with the computed rating, so only
                    ' Bewertung_Text and Wert_Text are shown.
                    objNewRow = objData.Rows.Add

                    With objNewRow

                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = s

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Kriterium"), "")
                        .Item("Bewertung") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung_Text"), "")
                        .Item("Wert") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Wert_Text"), "")

                    End With

                Else

                    ' The expert rating differs from the computed one, so both texts are shown.
                    ' Example: Bewertung 2 and expert rating 3 give "<Bewertung_Text>
                    ' (<Bewertung_Gutachterlich_Text>)".
                    objNewRow = objData.Rows.Add

                    With objNewRow

                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = s

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Bewertungsmerkmal") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Kriterium"), "")
                        .Item("Bewertung") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung_Text"), "") & " (" & clsGlobalFunctions.NZ(objSBStaticFieldRow("Bewertung_Gutachterlich_Text"), "") & ")"
                        .Item("Wert") = clsGlobalFunctions.NZ(objSBStaticFieldRow("Wert_Text"), "")

                    End With

                End If

            Next

            ' This is the first of the four extra progress steps counted by the "+ 4" in Maximum.
            Me.ProgressBar.Position += Me.ProgressBar.Properties.Step
            Me.ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            'die Standardbewertungen ausgeben
            objNewRow = objData.Rows.Add

            ' The summary rows have no measured value, so Wert stays empty and Bewertung holds the
            ' group's standard rating text.
            With objNewRow

                .Item("Artbezeichnung") = objArt.DisplayText
                .Item("Jahr") = s

                UGSpaltenFuellen(objNewRow, objOrt.Ort)

                .Item("Bewertungsmerkmal") = "Gesamtbewertung Zustand der Population"
                .Item("Bewertung") = objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.Population).Bewertung_Text
                .Item("Wert") = ""

            End With

            Me.ProgressBar.Position += Me.ProgressBar.Properties.Step
            Me.ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            objNewRow = objData.Rows.Add

            With objNewRow

                .Item("Artbezeichnung") = objArt.DisplayText
                .Item("Jahr") = s

                UGSpaltenFuellen(objNewRow, objOrt.Ort)

                .Item("Bewertungsmerkmal") = "Gesamtbewertung Zustand der Habitatqualität"
                .Item("Bewertung") = objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.Habitatstrukturen).Bewertung_Text
                .Item("Wert") = ""

            End With

            Me.ProgressBar.Position += Me.ProgressBar.Properties.Step
            Me.ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            objNewRow = objData.Rows.Add

            With objNewRow

                .Item("Artbezeichnung") = objArt.DisplayText
                .Item("Jahr") = s

                UGSpaltenFuellen(objNewRow, objOrt.Ort)

                .Item("Bewertungsmerkmal") = "Gesamtbewertung Beeinträchtigungen"
                .Item("Bewertung") = objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.Beeintraechtigungen).Bewertung_Text
                .Item("Wert") = ""

            End With

            Me.ProgressBar.Position += Me.ProgressBar.Properties.Step
            Me.ProgressBar.Refresh()
            System.Windows.Forms.Application.DoEvents()

            objNewRow = objData.Rows.Add

            With objNewRow

                .Item("Artbezeichnung") = objArt.DisplayText
                .Item("Jahr") = s

                UGSpaltenFuellen(objNewRow, objOrt.Ort)

                ' The overall row is labelled with the year, for example "Gesamtbewertung 2021"
                ' for Jahr 2021.
                .Item("Bewertungsmerkmal") = "Gesamtbewertung " & CStr(Me.Jahr)
                .Item("Bewertung") = objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.GesamtWert).Bewertung_Text
                .Item("Wert") = ""

            End With

            'Benutzerdefinierte Einstellungen laden
            GridControl.BeginUpdate()

            ' This is the same first-load step as in the observations tool, and it is skipped when
            ' another tool has already cleared the flag.
            If _IsFirstLoad = True Then

                Dim Data As clsMasterData

                Data = New clsMasterData(_App, eMasterData.AnalyseFelder)
                GridControl.DataSource = Data.Dataset.Tables(0)
                GridControl.DataSource = Nothing

                _IsFirstLoad = False

            End If

            'Grid-Layout setzen
            SetGridStyle()

            'Daten zuordnen
            GridControl.SetDataSource(objData, False, True)

            ' From here on the grid layout, binding and finishing steps match the other two tools.
            GridControl.EndUpdate(True)

            'Spaltenbreiten soweit wie möglich anpassen
            GridControl.SpaltenbreitenAutomatischAnpassen(400)

            Me.GridControl.Refresh()

            Me.Analysis_Stop()

        End Sub

#End Region

#Region "Tool: Datenqualität"

        ''' <summary>
        ''' Checks data completeness for each non-excluded place in Orte. It writes one row per
        ''' check finding and one row per missing standard rating. Afterwards it lists every place
        ''' without findings under a "Vollständige Orte" heading.
        ''' </summary>
        Public Sub DoTool_Datenqualitaet()

            Dim objOrt As ClsFFHMonitoringOrt
            Dim objArt As ClsArt
            Dim objData As DataTable
            Dim objColumn As DataColumn
            Dim objNewRow As DataRow

            ' Collects the places that produced no finding rows, in the order in which they were
            ' processed.
            Dim UGListe As New List(Of ClsOrt)

            ' This flag is reset for each place and set as soon as any row is written for that
            ' place; it decides whether the place counts as complete.
            Dim HForcedFlag As Boolean = False

            If _DoWork = True Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub
            If EingabenGueltig(eFFHAnalysisTool.Datenqualitaet, Nothing) = False Then Exit Sub

            Me.Analysis_Start()
            Me.SankeyDiagramControl.Visible = False
            Me.GridControl.Visible = True

            objArt = New ClsArt(_App, Me.ID_Art)

            'Datastore erstellen
            objData = New DataTable

            'Felder definieren
            objColumn = New DataColumn("Artbezeichnung")
            objColumn.DataType = Type.GetType("System.String")
            objData.Columns.Add(objColumn)

            objColumn = New DataColumn("Jahr")
            objColumn.DataType = Type.GetType("System.String")
            objData.Columns.Add(objColumn)

            objColumn = New DataColumn("Name Untersuchungsgebiet")
            objColumn.DataType = Type.GetType("System.String")
            objData.Columns.Add(objColumn)

            objColumn = New DataColumn("Kriterium")
            objColumn.DataType = Type.GetType("System.String")
            objData.Columns.Add(objColumn)

            objColumn = New DataColumn("Hinweis")
            objColumn.DataType = Type.GetType("System.String")
            objData.Columns.Add(objColumn)

            objColumn = New DataColumn("Pflichtangabe")
            objColumn.DataType = Type.GetType("System.String")
            objData.Columns.Add(objColumn)

            Dim FFHCheckItems As List(Of clsFunctions.udtCheckFFHItems)
            Dim ArtIDs As New List(Of Integer)

            ArtIDs.Add(ID_Art)
            With Me.ProgressBar
                .Position = 0
                .Properties.Step = 1
                .Properties.Minimum = 0
                ' The maximum comes from GetNumTotal. The bar is advanced once at the end of each
                ' place that is not skipped.
                .Properties.Maximum = Me.GetNumTotal(eFFHAnalysisTool.Datenqualitaet, ArtIDs, Me.Jahr, 0, False, Me.Orte, _App.System.Bundesland)
            End With

            For Each GUID_Ort As String In Me.Orte

                ' Excluded places are skipped before any work is done: they produce no rows, never
                ' enter UGListe and add no progress step.
                If IsUGAusgeschlossen(GUID_Ort) = True Then Continue For

                HForcedFlag = False

                objOrt = New ClsFFHMonitoringOrt(_App, Me.ID_Art, Me.Mode, GUID_Ort)

                ' Each check item returned for species, place, year and federal state becomes one
                ' row.
                FFHCheckItems = Me.Application.NetObjects.Functions.CheckFFHMerkmale(_App, Me.ID_Art, GUID_Ort, Me.Jahr, _App.System.Bundesland)

                For Each FFHCheckItem As clsFunctions.udtCheckFFHItems In FFHCheckItems

                    objNewRow = objData.Rows.Add

                    With objNewRow
                        .Item("Artbezeichnung") = objArt.DisplayText
                        ' The integer year is stored in the String column as its text form.
                        .Item("Jahr") = Me.Jahr

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Kriterium") = FFHCheckItem.Kriterium
                        .Item("Hinweis") = FFHCheckItem.ErrorMessage

                        ' The match ignores case. Example: a message containing "PFLICHTANGABE"
                        ' yields "Ja"; any other message yields "Nein".
                        If FFHCheckItem.ErrorMessage.ToLower.Contains("Pflichtangabe".ToLower) = True Then
                            .Item("Pflichtangabe") = "Ja"
                        Else
                            .Item("Pflichtangabe") = "Nein"
                        End If

                    End With

                    HForcedFlag = True

                Next

                'prüfen, ob Gesamtbewertungen fehlen
                If objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.Population).Bewertung_Total < 1 Then
                    ' A standard rating whose Bewertung_Total is below 1 counts as missing. The
                    ' four groups are checked independently, so a place can get up to four such
                    ' rows, and Pflichtangabe stays empty in them.
                    objNewRow = objData.Rows.Add
                    With objNewRow
                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = Me.Jahr

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Kriterium") = "Gesamtbewertung Zustand der Population"
                        .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                    End With
                    HForcedFlag = True
                End If

                If objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.Habitatstrukturen).Bewertung_Total < 1 Then
                    objNewRow = objData.Rows.Add
                    With objNewRow
                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = Me.Jahr

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Kriterium") = "Gesamtbewertung Zustand der Habitatqualität"
                        .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                    End With
                    HForcedFlag = True
                End If

                If objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.Beeintraechtigungen).Bewertung_Total < 1 Then
                    objNewRow = objData.Rows.Add
                    With objNewRow
                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = Me.Jahr

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Kriterium") = "Gesamtbewertung Beeinträchtigungen"
                        .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                    End With
                    HForcedFlag = True
                End If

                If objOrt.Standardbewertung(Me.Jahr, eKBSGruppe.GesamtWert).Bewertung_Total < 1 Then
                    objNewRow = objData.Rows.Add
                    With objNewRow
                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = Me.Jahr

                        UGSpaltenFuellen(objNewRow, objOrt.Ort)

                        .Item("Kriterium") = "Gesamtbewertung " & CStr(Me.Jahr)
                        .Item("Hinweis") = "Gesamtbewertung bisher nicht vorhanden"
                    End With
                    HForcedFlag = True
                End If

                ' Only places for which no row at all was written are listed as complete.
                If HForcedFlag = False Then
                    'Sammeln aller UG, die keine Datenqualitätsprobleme aufweisen
                    UGListe.Add(objOrt.Ort)
                End If

                ' The step comes after all rows for this place, so the bar counts processed
                ' places.
                Me.ProgressBar.Position += Me.ProgressBar.Properties.Step
                Me.ProgressBar.Refresh()
                System.Windows.Forms.Application.DoEvents()

            Next

            ' Example: with three places, where one has two findings, the table holds the 2
            ' finding rows, 1 blank spacer, 1 heading and 2 complete-place rows, 6 in all. If
            ' every place is complete, the spacer is left out, because the table is still empty.
            If UGListe.Count > 0 Then
                'Wenn es vollständige UG gibt, dann diese mit ausgeben
                If objData.Rows.Count > 0 Then

                    'erst noch eine Leerzeile einfügen für den Abstand
                    objNewRow = objData.Rows.Add
                    ' The spacer row blanks only the first four columns; Hinweis and Pflichtangabe
                    ' stay DBNull.
                    With objNewRow
                        .Item("Artbezeichnung") = ""
                        .Item("Jahr") = ""
                        .Item("Name Untersuchungsgebiet") = ""
                        .Item("Kriterium") = ""
                    End With

                End If

                'Überschrift
                objNewRow = objData.Rows.Add
                With objNewRow
                    ' The heading text goes into the Artbezeichnung column, because the table has
                    ' no separate heading column.
                    .Item("Artbezeichnung") = "Vollständige Orte"
                    .Item("Jahr") = ""
                    .Item("Name Untersuchungsgebiet") = ""
                    .Item("Kriterium") = ""
                End With

                ' Each complete place gets one row, with the same text in Kriterium and Hinweis.
                For Each UG As ClsOrt In UGListe
                    objNewRow = objData.Rows.Add
                    With objNewRow
                        .Item("Artbezeichnung") = objArt.DisplayText
                        .Item("Jahr") = Me.Jahr

                        UGSpaltenFuellen(objNewRow, UG)
                        .Item("Kriterium") = "Bewertungen vollständig"
                        .Item("Hinweis") = "Bewertungen vollständig"
                    End With
                Next

            End If

            'Benutzerdefinierte Einstellungen laden
            GridControl.BeginUpdate()

            If _IsFirstLoad = True Then

                Dim Data As clsMasterData

                Data = New clsMasterData(_App, eMasterData.AnalyseFelder)
                GridControl.DataSource = Data.Dataset.Tables(0)
                GridControl.DataSource = Nothing

                _IsFirstLoad = False

            End If

            'Grid-Layout setzen
            SetGridStyle()

            'Daten zuordnen
            GridControl.SetDataSource(objData, False, True)

            ' The binding and finishing steps mirror those of the other two tools.
            GridControl.EndUpdate(True)

            'Spaltenbreiten soweit wie möglich anpassen
            GridControl.SpaltenbreitenAutomatischAnpassen(400)

            Me.GridControl.Refresh()

            Me.Analysis_Stop()

        End Sub

#End Region

#Region "Exportfunktionen"

        ''' <summary>
        ''' Saves the visible chart as PNG and does nothing when neither the Sankey diagram nor the
        ''' _Verlauf chart is showing. An empty FileName opens a save dialog that starts in the
        ''' directory of the last export. The method deletes any existing target file, exports, and
        ''' reports success or failure from whether the file exists afterwards.
        ''' </summary>
        Public Sub ExportToImage(Optional ByVal FileName As String = "")
            Dim objSaveFileDialog As SaveFileDialog
            Dim objRegistry As clsRegistry
            Dim objFile As FileInfo

            If Me.SankeyDiagramControl.Visible = False AndAlso Me.IsVerlaufSichtbar = False Then Exit Sub

            If FileName.Trim = "" Then

                objSaveFileDialog = New SaveFileDialog
                objRegistry = New clsRegistry

                With objSaveFileDialog
                    .Filter = "Portable Network Graphic-Dateien (*.png)|*.png"
                    .FilterIndex = 1
                    ' The registry holds the last full file path, and only its directory is used
                    ' as the starting folder. An empty entry leaves InitialDirectory empty.
                    FileName = objRegistry.Get34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportImageFile", "")
                    If FileName <> "" Then
                        objFile = New FileInfo(FileName)
                        FileName = objFile.DirectoryName
                    End If

                    .InitialDirectory = FileName
                    .FileName = "FFH-Monitoring Auswertung"
                    .Title = "Daten speichern"
                    .CheckPathExists = True
                    .RestoreDirectory = True
                    .DefaultExt = "*.png"

                    ' Cancelling the dialog, or getting back an empty name, ends the method
                    ' without writing anything.
                    If .ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                    FileName = .FileName
                    If FileName = "" Then Exit Sub

                End With

                ' Only paths chosen in the dialog are remembered; a FileName passed in by the
                ' caller is not stored.
                objRegistry.Save34uAppSetting(_App.Version.AppTitle, "LastFFHAnalysisExportImageFile", FileName)

            End If

            ' The old file is removed first, so the existence test after the export reflects this
            ' export. Only IOException is caught, and it ends the method silently. The second
            ' check also stops the method when the file is still there after Delete.
            If System.IO.File.Exists(FileName) = True Then
                Try
                    System.IO.File.Delete(FileName)
                Catch ex As System.IO.IOException
                    Exit Sub
                End Try
                If System.IO.File.Exists(FileName) = True Then Exit Sub
            End If

            ' When the _Verlauf chart is showing, it takes precedence over the Sankey diagram.
            If Me.IsVerlaufSichtbar = True Then
                _Verlauf.Diagramm.ExportToImage(FileName, DevExpress.Drawing.DXImageFormat.Png)
            Else
                Me.SankeyDiagramControl.ExportToImage(FileName, DevExpress.Drawing.DXImageFormat.Png)
            End If

            ' Success is judged only by whether the file now exists; the export call itself is not
            ' checked.
            If System.IO.File.Exists(FileName) = False Then
                clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung nicht exportiert", "Die Auswertung konnte nicht exportiert werden.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                clsTaskDialog.ZeigeMeldung(Nothing, "Auswertung exportiert", "Die Auswertung wurde exportiert.", _App.Version.AppTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            End If

        End Sub

#End Region


    End Class

End Namespace
