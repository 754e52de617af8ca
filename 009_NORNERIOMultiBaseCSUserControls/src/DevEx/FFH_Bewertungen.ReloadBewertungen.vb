' Loads the evaluation data for the selected year, species ID and location into two grids of this
' control, and keeps the surrounding panels, buttons and status texts in step with it.
' ReloadData_Bewertungen sets up the shared FFHKBSItems source and binds its criterion table to
' DataGrid_Bewertungen. It also records in _GUID_Ort_Grid whether the partial area (TF) or the
' study area (UG) is shown. ReloadData_Gesamtbewertung, RefreshHeader and RefreshButtons branch on
' _GUID_Ort_Grid, so they follow the current selection once ReloadData_Bewertungen has run for it;
' RefreshStatusBar summarises the ratings currently held in DataGrid_Bewertungen.
Imports System.Text
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.MultiBaseCS.Tables
Imports NORNERIO.Standard.Components
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraVerticalGrid

Namespace DevEx

    Partial Public Class FFH_Bewertungen
        Inherits ctlBase

#Region "Properties and Events"

        ''' <summary>
        ''' Baut das Gesamtbewertungsgitter für die angegebene Art neu auf
        ''' </summary>
        Public Sub ReloadData_Gesamtbewertung()


            ' Without a location there is nothing to summarise, so the overall-assessment pane
            ' (panel 2 of SplitterGrid) is hidden and the grid keeps its previous contents.
            If GUID_Ort.Trim = "" Then
                PanelSichtbarSetzen(SplitterGrid, 2, False)
                Return
            End If


            ' _GUID_Ort_Grid is set by ReloadData_Bewertungen; when it points at the partial area
            ' the overall assessment is not shown, matching the same check in RefreshButtons.
            If GUID_Equal(_GUID_Ort_Grid, Me.GUID_Ort_TF) Then
                PanelSichtbarSetzen(SplitterGrid, 2, False)
                Return
            End If

            ' These exits come before _IsLoadingGrid is set, so a missing application or
            ' connection leaves the loading flag untouched.
            If _App Is Nothing Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            ' The flag stays True through the binding, column setup, row styling and height
            ' adjustment below, and is cleared only at the end.
            _IsLoadingGrid = True

            ' The source is pointed at _GUID_Ort_Grid rather than GUID_Ort, so the overall
            ' assessment is read for the area that the criterion grid was last loaded for.
            With FFHKBSItems
                .ID_Art = _ID_Art
                .GUID_Ort = _GUID_Ort_Grid
                .Bundesland = _App.System.Bundesland
                .Jahr = _Jahr
            End With

            ' The overall-assessment table comes from the same source object that
            ' ReloadData_Bewertungen reads its criterion table from, using the parameters just
            ' assigned.
            Dim tbl As DataTable = FFHKBSItems.DataTableGesamtbewertungen

            With DataGrid_Gesamtbewertung
                .SetDataSource(tbl, False, False)

                SymboleSetzen(DataGrid_Gesamtbewertung)

                ' Keys, the A/B/C texts, the DB and Grid copies of each rating and justification,
                ' and the GUID remain bound in the table but are hidden from the user.
                .SpalteSichtbar("ID_KBS") = False
                .SpalteSichtbar("A_Bedeutung") = False
                .SpalteSichtbar("B_Bedeutung") = False
                .SpalteSichtbar("C_Bedeutung") = False
                .SpalteSichtbar("A") = False
                .SpalteSichtbar("B") = False
                .SpalteSichtbar("C") = False
                .SpalteSichtbar("Kriterium_Info") = False
                .SpalteSichtbar("Bewertung_DB") = False
                .SpalteSichtbar("Bewertung_Grid") = False
                .SpalteSichtbar("Bewertung_Gutachterlich_DB") = False
                .SpalteSichtbar("Bewertung_Gutachterlich_Grid") = False
                .SpalteSichtbar("Gutachterlich_Begruendung_DB") = False
                .SpalteSichtbar("Gutachterlich_Begruendung_Grid") = False
                .SpalteSichtbar("GUID_Bewertung") = False

                .SpalteUeberschrift("Bewertung_Text") = "Bewertung"
                .SpalteUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterlich"
                ' The icon columns get empty headers; their meaning is shown through the tooltip
                ' headers set next.
                .SpalteUeberschrift("Img_Gutachterlich_Begruendung") = ""
                .SpalteUeberschrift("Img_Status") = ""

                .SpalteKurzinfoUeberschrift("Bewertung_Text") = "Automatische Bewertung"
                .SpalteKurzinfoUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterliche Bewertung"
                .SpalteKurzinfoUeberschrift("Img_Gutachterlich_Begruendung") = "Begründung für gutachterliche Bewertung"
                .SpalteKurzinfoUeberschrift("Img_Status") = "Status der Gesamtbewertung"

                ' Icon columns get a fixed width of 40, and both rating columns use
                ' cBreiteBewertungsspalte, the same constant used for the rating columns of
                ' DataGrid_Bewertungen.
                .SpalteBreiteFest("Img_Gutachterlich_Begruendung") = 40
                .SpalteBreiteFest("Img_Status") = 40
                .SpalteBreiteFest("Bewertung_Text") = cBreiteBewertungsspalte
                .SpalteBreiteFest("Bewertung_Gutachterlich_Text") = cBreiteBewertungsspalte

                .SpalteFuellgewicht("Kriterium") = 50

                ' Sorting is switched off, so rows stay in the order delivered by the table.
                .SpalteSortierenErlaubt("Bewertung_Text") = False
                .SpalteSortierenErlaubt("Bewertung_Gutachterlich_Text") = False
                .SpalteSortierenErlaubt("Kriterium") = False
                .SpalteSortierenErlaubt("Img_Gutachterlich_Begruendung") = False
                .SpalteSortierenErlaubt("Img_Status") = False

            End With

            ' True here, while ReloadData_Bewertungen passes False; per the comment there, False
            ' keeps the style from being set at the top when nothing is clicked.
            RefreshRowStyle(True)

            ' The height is adjusted immediately and then once more through
            ' HoeheGesamtbewertungNachreichen; the string passes the caller's name.
            HoeheGesamtbewertungAnpassen("ReloadData")
            HoeheGesamtbewertungNachreichen()

            _IsLoadingGrid = False

        End Sub

        ''' <summary>
        ''' The wording depends on whether the grid currently shows the partial area, so this must
        ''' run after _GUID_Ort_Grid has been updated.
        ''' </summary>
        Private Sub RefreshHeader()

            If GUID_Equal(_GUID_Ort_Grid, Me.GUID_Ort_TF) Then
                ' Because + binds tighter than &, one is added numerically to each period year
                ' before concatenation: a start year of 2012 and an end year of 2017 would read
                ' "2013 bis 2018".
                BewertungenTitel = "Zusatzinformationen für das Teilgebiet für das Jahr " & _Jahr & " (Berichtszeitraum: " & Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1 & " bis " & Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1 & ")"
            Else
                BewertungenTitel = "Zusatzinformationen und Merkmale für das Untersuchungsgebiet für das Jahr " & _Jahr & " (Berichtszeitraum: " & Functions.GetFFHDataPeriodStartJahr(_Jahr) + 1 & " bis " & Functions.GetFFHDataPeriodEndJahr(_Jahr) + 1 & ")"
            End If

        End Sub

        ''' <summary>
        ''' Rebuilds the criterion grid for the current year, species ID and location, then
        ''' refreshes the error indicator; passing True for RealodData clears FFHKBSItems before
        ''' loading.
        ''' </summary>
        Public Sub ReloadData_Bewertungen(Optional RealodData As Boolean = False)

            Dim tblData As DataTable
            Dim udtCheck As List(Of clsFunctions.udtCheckFFHItems)
            Dim GUID_LastBeobachter As String = ""
            Dim sb As New StringBuilder

            ' If the year or species is 0 or the location is empty, the grid is not rebound; only
            ' the titles and the status bar are updated, and BewertungenLoaded is still raised, as
            ' on the normal path.
            If _Jahr = 0 OrElse _ID_Art = 0 OrElse _GUID_Ort = "" Then
                'Hinweis ausgeben warum keine Daten angezeigt werden
                Me.BewertungenTitel = "Zusatzinformationen und Merkmale"
                Me.grpBewertungen.Text = "keine Auswahl für Jahr, Art oder Untersuchungsgebiet"
                RefreshStatusBar()
                RaiseEvent BewertungenLoaded()
                Return
            End If

            If _App Is Nothing Then Exit Sub
            If _App.Database.OLEDBConnection Is Nothing Then Exit Sub

            ' The wait cursor is set only after all early exits and is reset at the very end.
            Cursor.Current = Cursors.WaitCursor

            'Daten neu laden, wenn explizit angefordert
            If RealodData Then FFHKBSItems.ClearData()

            _IsLoadingGrid = True

            With FFHKBSItems
                .ID_Art = ID_Art
                .Bundesland = _App.System.Bundesland
                .Jahr = Jahr
            End With

            ' Comparing GUID_Ort with the partial-area GUID chooses the source. The partial area
            ' adds parameters only when the FFHUseBewertungTGs option allows it, and it uses
            ' partial-area additional information. Any other location is loaded as the study area
            ' GUID_Ort_UG with parameters always included.
            If GUID_Equal(GUID_Ort, Me.GUID_Ort_TF) Then
                With FFHKBSItems
                    .AddParameter = _App.Optionen.AddInSettings.FFHUseBewertungTGs
                    .AddEmptyParameter = IsShowEmptyParameters
                    .AddZusatzInfo = IsShowZusatzinfos
                    .UseZusatzInfoTG = True
                    .GUID_Ort = Me.GUID_Ort_TF
                End With
                ' _GUID_Ort_Grid records which area the grid now shows; RefreshHeader,
                ' ReloadData_Gesamtbewertung and RefreshButtons branch on it.
                _GUID_Ort_Grid = Me.GUID_Ort_TF
            Else
                With FFHKBSItems
                    .AddParameter = True
                    .AddZusatzInfo = IsShowZusatzinfos
                    .AddEmptyParameter = IsShowEmptyParameters
                    .UseZusatzInfoTG = False
                    .GUID_Ort = Me.GUID_Ort_UG
                End With
                _GUID_Ort_Grid = Me.GUID_Ort_UG
            End If

            RefreshHeader()

            Me.grpBewertungen.Text = Beschriftung.Wortgetreu(ArtData.DisplayText)


            tblData = _FFHKBSItems.DataTable

            With DataGrid_Bewertungen
                .SetDataSource(tblData, False, False)

                SymboleSetzen(DataGrid_Bewertungen)

                ' Keys, limits, mapping data, the DB and Grid copies of value, rating, remark and
                ' justification, the unit, observer, log count and outdated flag all remain bound
                ' but are hidden.
                .SpalteSichtbar("ID_KBS") = False
                .SpalteSichtbar("ID_KBSGruppe") = False
                .SpalteSichtbar("ID_Mapping") = False
                .SpalteSichtbar("ID_DataType") = False
                .SpalteSichtbar("ID_Projekt") = False
                .SpalteSichtbar("ID_RequiredGroup") = False
                .SpalteSichtbar("IDs_Required") = False
                .SpalteSichtbar("Flag_Begruendung") = False
                .SpalteSichtbar("Grenze_A") = False
                .SpalteSichtbar("Grenze_C") = False
                .SpalteSichtbar("A_Bedeutung") = False
                .SpalteSichtbar("B_Bedeutung") = False
                .SpalteSichtbar("C_Bedeutung") = False
                .SpalteSichtbar("A") = False
                .SpalteSichtbar("B") = False
                .SpalteSichtbar("C") = False
                .SpalteSichtbar("Kriterium_Info") = False
                .SpalteSichtbar("Wert_DB") = False
                .SpalteSichtbar("Bewertung_DB") = False
                .SpalteSichtbar("Bewertung_Grid") = False
                .SpalteSichtbar("Bewertung_Gutachterlich_DB") = False
                .SpalteSichtbar("Bewertung_Gutachterlich_Grid") = False
                .SpalteSichtbar("Bemerkung_DB") = False
                .SpalteSichtbar("Bemerkung_Grid") = False
                .SpalteSichtbar("Gutachterlich_Begruendung_DB") = False
                .SpalteSichtbar("Gutachterlich_Begruendung_Grid") = False
                .SpalteSichtbar("Einheit") = False
                .SpalteSichtbar("GUID_Beobachter") = False
                .SpalteSichtbar("GUID_Bewertung") = False
                .SpalteSichtbar("Anzahl_Logs") = False
                .SpalteSichtbar("Flag_Veraltet") = False


                .SpalteUeberschrift("Kriterium") = "Zusatzinformation / Merkmal"
                .SpalteUeberschrift("Bewertung_Text") = "Bewertung"
                .SpalteUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterlich"

                .SpalteUeberschrift("Wert_Grid") = "Wert / Begründung"

                .SpalteUeberschrift("Img_Bundesland") = ""
                .SpalteUeberschrift("Img_Gutachterlich_Begruendung") = ""
                .SpalteUeberschrift("Img_Bemerkung") = ""
                .SpalteUeberschrift("Img_Status") = ""

                .SpalteKurzinfoUeberschrift("Img_Gutachterlich_Begruendung") = "Begründung für gutachterliche Bewertung"
                .SpalteKurzinfoUeberschrift("Img_Bemerkung") = "Bemerkung zum Merkmal"
                .SpalteKurzinfoUeberschrift("Img_Status") = "Status des Merkmals"

                .SpalteBreiteFest("Img_Bundesland") = 40
                .SpalteBreiteFest("Img_Gutachterlich_Begruendung") = 40
                .SpalteBreiteFest("Img_Bemerkung") = 40
                .SpalteBreiteFest("Img_Status") = 40

                .SpalteBreiteFest("Bewertung_Text") = cBreiteBewertungsspalte
                .SpalteBreiteFest("Bewertung_Gutachterlich_Text") = cBreiteBewertungsspalte

                ' With equal fill weights of 50, Kriterium and Wert_Grid share the leftover width
                ' evenly.
                .SpalteFuellgewicht("Kriterium") = 50
                .SpalteFuellgewicht("Wert_Grid") = 50

                .SpalteSortierenErlaubt("Img_Bundesland") = False
                .SpalteSortierenErlaubt("Img_Gutachterlich_Begruendung") = False
                .SpalteSortierenErlaubt("Img_Bemerkung") = False
                .SpalteSortierenErlaubt("Img_Status") = False

                .SpalteSortierenErlaubt("Kriterium") = False
                .SpalteSortierenErlaubt("Bewertung_Text") = False
                .SpalteSortierenErlaubt("Bewertung_Gutachterlich_Text") = False

                .SpalteSortierenErlaubt("Wert_Grid") = False

                .SpalteAnlaufbar("Img_Bundesland") = False
                .SpalteAnlaufbar("Kriterium") = False
                .SpalteAnlaufbar("Img_Gutachterlich_Begruendung") = False
                .SpalteAnlaufbar("Img_Bemerkung") = False
                .SpalteAnlaufbar("Img_Status") = False
            End With

            GUID_LastBeobachter = ""

            ' Picks the first non-empty observer GUID in row order and ignores later rows: rows
            ' with "", "g1" and "g2" yield "g1", and a table with no observer yields "".
            For Each objRow As DataRow In tblData.Rows
                If GUID_LastBeobachter.Trim = "" Then
                    If NZ(objRow("GUID_Beobachter"), "").ToString.Trim <> "" Then
                        GUID_LastBeobachter = NZ(objRow("GUID_Beobachter"), "").ToString.Trim
                    End If
                End If
            Next

            ' That single GUID is stored for the whole control, even if other rows carry different
            ' observers.
            _GUID_Beobachter = GUID_LastBeobachter

            RefreshRowStyle(False) 'false verhindern, dass der Style immer oben gesetzt wird obwohl er nicht angeklickt ist!!

            ' The check runs on GUID_Ort as selected, not on _GUID_Ort_Grid, with the same
            ' species, year and Bundesland as the grid.
            udtCheck = Me.Application.NetObjects.Functions.CheckFFHMerkmale(Me.Application, ID_Art, GUID_Ort, Jahr, _App.System.Bundesland)
            If udtCheck.Count = 0 Then
                cmdHasErrorsBewertungen.Visible = False
            Else
                For Each u As clsFunctions.udtCheckFFHItems In udtCheck

                    ' Entries are joined with "|", and the separator is turned into line breaks
                    ' afterwards, so two problems give "K1: E1|K2: E2"; any "|" inside a message
                    ' also becomes a break.
                    If sb.Length > 0 Then sb.Append("|")
                    sb.Append(u.Kriterium & ": " & u.ErrorMessage)

                Next
                cmdHasErrorsBewertungen.Visible = True
                ' The tooltip shows one problem per line, while Tag holds the same text with a
                ' blank line between problems.
                cmdHasErrorsBewertungen.ToolTip = sb.ToString.Replace("|", vbNewLine)
                cmdHasErrorsBewertungen.Tag = sb.ToString.Replace("|", vbNewLine & vbNewLine)
            End If

            ' The event fires while _IsLoadingGrid is still True and before the cursor is reset,
            ' so handlers run in the loading state.
            RaiseEvent BewertungenLoaded()

            _IsLoadingGrid = False

            Cursor.Current = Cursors.Default

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Applies the IsShow flags and permissions to the panels, toggle buttons and command
        ''' buttons; grid visibility is decided from _GUID_Ort_Grid, so it reflects the last
        ''' ReloadData_Bewertungen.
        ''' </summary>
        Public Sub RefreshButtons()

            ' Spaltenum Bundesland, Bewertungen
            If IsShowOrtsdaten Then
                PanelSichtbarSetzen(SplitterMain, 1, True)
            Else
                PanelSichtbarSetzen(SplitterMain, 1, False)
            End If


            ' The same two conditions as in ReloadData_Gesamtbewertung apply: an empty location or
            ' the partial area hides the overall-assessment pane even when it is switched on.
            If IsShowGesamtbewertungen Then
                KnopfSetzen(cmdGesamtbewertungen, True)
                Dim showGrid As Boolean = True

                If GUID_Ort.Trim = "" Then
                    showGrid = False
                End If

                'Zusatzinfos und Teilgebiete interessieren uns nicht
                If GUID_Equal(_GUID_Ort_Grid, Me.GUID_Ort_TF) Then
                    showGrid = False
                End If

                PanelSichtbarSetzen(SplitterGrid, 2, showGrid)
            Else
                KnopfSetzen(cmdGesamtbewertungen, False)
                PanelSichtbarSetzen(SplitterGrid, 2, False)
            End If

            If IsShowZusatzinfos Then
                KnopfSetzen(cmdZusatzinfos, True)
            Else
                KnopfSetzen(cmdZusatzinfos, False)
            End If

            If IsShowEmptyParameters Then
                KnopfSetzen(cmdEmptyData, True)
            Else
                KnopfSetzen(cmdEmptyData, False)
            End If


            ' The height and row style are recalculated only when the pane actually ended up
            ' visible.
            If PanelSichtbar(SplitterGrid, 2) Then
                HoeheGesamtbewertungAnpassen("RefreshButtons")
                HoeheGesamtbewertungNachreichen()

                RefreshRowStyle(True)
            End If


            If IsShowParameterInfos Then
                KnopfSetzen(cmdParameterInfos, True)
                InfoBar.Visible = True
            Else
                KnopfSetzen(cmdParameterInfos, False)
                InfoBar.Visible = False
            End If


            ' Every button is disabled first and then re-enabled, so its final state depends only
            ' on Ort_UG and CanStore, not on earlier calls.
            cmdShowMap.Enabled = False
            cmdEdit.Enabled = False
            cmdAddBeobachtung.Enabled = False
            cmdShowPDF.Enabled = False
            cmdReload.Enabled = False
            cmdSave.Enabled = False
            cmdCopy.Enabled = False
            cmdOtherData.Enabled = False

            ' Viewing actions need only a study area; editing, adding, reloading, saving and
            ' copying also require CanStore.
            If Not Ort_UG Is Nothing Then
                cmdShowMap.Enabled = True
                cmdShowPDF.Enabled = True
                cmdOtherData.Enabled = True
                If CanStore Then
                    cmdEdit.Enabled = True
                    cmdAddBeobachtung.Enabled = True
                    cmdReload.Enabled = True
                    cmdSave.Enabled = True
                    cmdCopy.Enabled = True
                End If
            End If

            ' Whether the grids can be edited follows CanEdit, which is separate from CanStore,
            ' the property that governs the buttons.
            DataGrid_Bewertungen.IsReadOnly = Not CanEdit
            DataGrid_Gesamtbewertung.IsReadOnly = Not CanEdit

            ' The four toggle buttons are hidden after their pressed state has been set; the
            ' IsShow flags still take effect, but they cannot be changed through these buttons.
            cmdEmptyData.Visible = False
            cmdGesamtbewertungen.Visible = False
            cmdParameterInfos.Visible = False
            cmdZusatzinfos.Visible = False

        End Sub

        ''' <summary>
        ''' Builds the BewertungenStand text from the rows in DataGrid_Bewertungen and enables
        ''' reload and save; since RefreshButtons also sets those two buttons, whichever runs last
        ''' decides their state.
        ''' </summary>
        Public Sub RefreshStatusBar()

            Dim Bewertung As Integer

            Dim intCount_Merkmale As Integer = 0
            Dim intCount_Bewertungen As Integer = 0
            Dim intBigBewertung As Integer = 0
            Dim intGrausBewertung As Integer = 0
            Dim intSummeBewertungen As Integer = 0
            Dim dblAvgBewertung As Double


            If DataGrid_Bewertungen.AnzahlZeilen = 0 Then
                Me.BewertungenStand = "keine Merkmale, keine Bewertungen"
                cmdReload.Enabled = False
                cmdSave.Enabled = False
            Else
                For ZeileID As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1
                    Dim ID_DataType As eFFHDataType = CType(CInt(NZ(DataGrid_Bewertungen.Wert(ZeileID, "ID_DataType"), 0)), eFFHDataType)
                    Select Case ID_DataType
                        ' Only rows of these data types count as features; all other rows are
                        ' skipped and affect neither the counts nor the average.
                        Case eFFHDataType.Kennziffer, eFFHDataType.Index, eFFHDataType.Number, eFFHDataType.BewGA, eFFHDataType.BewGV, eFFHDataType.GenetischeVielfalt, eFFHDataType.Hemerobie, eFFHDataType.Any, eFFHDataType.BewSonderfall, eFFHDataType.Faunenverfälschung, eFFHDataType.Faunenfälschung, eFFHDataType.NewAny
                            intCount_Merkmale += 1

                            ' The expert rating wins when it is at least 1; otherwise the
                            ' automatic rating is used, and a null value is treated as 0.
                            Bewertung = CInt(NZ(DataGrid_Bewertungen.Wert(ZeileID, "Bewertung_Gutachterlich_Grid"), 0))
                            If Bewertung < 1 Then
                                Bewertung = CInt(NZ(DataGrid_Bewertungen.Wert(ZeileID, "Bewertung_Grid"), 0))
                            End If

                            ' Ratings of 0 or below count as unrated and are left out, so
                            ' intCount_Bewertungen can be smaller than intCount_Merkmale.
                            If Bewertung > 0 Then
                                intCount_Bewertungen += 1
                                intSummeBewertungen += Bewertung
                                If Bewertung > intBigBewertung Then intBigBewertung = Bewertung
                                If Bewertung < intGrausBewertung Or intGrausBewertung = 0 Then intGrausBewertung = Bewertung
                            End If
                        Case Else
                            'nix Bewertung
                    End Select
                Next
                ' The average covers rated rows only: ratings 2, 2, 2 and 3 give 9 / 4 = 2.25,
                ' which Math.Round rounds half to even and shows as 2.2.
                If intCount_Bewertungen > 0 Then dblAvgBewertung = CType(intSummeBewertungen, Double) / CType(intCount_Bewertungen, Double)

                If intCount_Bewertungen = 0 Then
                    Me.BewertungenStand = intCount_Merkmale & " Merkmale, keine Bewertungen"
                Else
                    If intCount_Bewertungen = 1 Then
                        ' The highest number is reported as the worst value, so with ratings 1 and
                        ' 3 the text shows 3.
                        Me.BewertungenStand = intCount_Merkmale & " Merkmale, 1 Bewertung (Durchschnitt: " & System.Math.Round(dblAvgBewertung, 1) & ", Schlechtester Wert: " & intBigBewertung & ")"
                    Else
                        Me.BewertungenStand = intCount_Merkmale & " Merkmale, " & intCount_Bewertungen & " Bewertungen (Durchschnitt: " & System.Math.Round(dblAvgBewertung, 1) & ", Schlechtester Wert: " & intBigBewertung & ")"
                    End If
                End If

                ' With rows present, both buttons follow CanStore alone, without the Ort_UG check
                ' that RefreshButtons applies.
                cmdReload.Enabled = CanStore
                cmdSave.Enabled = CanStore
            End If

        End Sub

#End Region

    End Class

End Namespace
