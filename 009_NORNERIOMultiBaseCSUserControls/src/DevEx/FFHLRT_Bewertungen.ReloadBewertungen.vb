' Loads the FFH habitat-type rating rows for the selected habitat type (LRT), year and site into
' the ratings grid, and derives button, panel and status-bar state from those rows.
' ReloadData_Bewertungen sets up the FFHKBSLRTItems source, fills the grid, records the
' species-list IDs and the observer GUID, checks the criteria and raises BewertungenLoaded.
' RefreshButtons switches panels and buttons from the display flags, the site and the permissions.
' RefreshStatusBar counts and summarises the ratings currently in the grid. Both RefreshButtons
' and RefreshStatusBar set cmdReload and cmdSave, so whichever of them runs later decides those
' two buttons.
Imports NORNERIO.MultiBaseCS.BaseClasses.clsFunctions
Namespace DevEx
Partial Public Class FFHLRT_Bewertungen
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

#Region "Interne Konstante"

#End Region

#Region "Private Eigenschaften"

#End Region

#Region "Controls (Auto-Wireup durch VS disabled !)"
#Disable Warning IDE1006 ' Benennungsstile

#Enable Warning IDE1006 ' Benennungsstile
#End Region

#Region "FFH allgemein"

    ''' <summary>
    ''' Tabelle mit den FFH Bewertungsdaten laden, abnehmende Berechtigungsprüfungen
    ''' </summary>
    ''' <param name="RealodData"></param>
    ''' <remarks></remarks>
    Public Sub ReloadData_Bewertungen(Optional RealodData As Boolean = False)

        Dim mGUID_Beobachter As String = ""

        Dim mTable As DataTable
        Dim mIDs_LRTArtenliste As List(Of Integer)

        Dim mSbErrorMessage As New System.Text.StringBuilder


        ' A year, habitat type and site are all needed to query ratings. If any is missing, only
        ' the titles and status bar are reset, and BewertungenLoaded is still raised so listeners
        ' can react to the empty selection.
        If _Jahr = 0 OrElse _ID_LRT = 0 OrElse _GUID_Ort = "" Then

            BewertungenTitel = "Zusatzinformationen und Merkmale"
            grpBewertungen.Text = "keine Auswahl für LRT, Zeitraum oder Untersuchungsgebiet"

            RefreshStatusBar()

            RaiseEvent BewertungenLoaded()

            Exit Sub

        End If

        ' Without an application or database connection the method returns silently: no event is
        ' raised and the cursor is left unchanged.
        If _App Is Nothing OrElse
            _App.Database.OLEDBConnection Is Nothing Then Exit Sub

        Cursor.Current = Cursors.WaitCursor

        ' Clearing forces FFHKBSLRTItems to build its table again instead of reusing what it
        ' already holds.
        If RealodData = True Then

            FFHKBSLRTItems.ClearData()

        End If

        ' The flag stays set until after BewertungenLoaded is raised, so event handlers still see
        ' the grid as loading.
        _IsLoadingGrid = True

        'Als erstes Anforderungen festlegen
        With FFHKBSLRTItems
            ' The habitat type, federal state and year go in before the site-specific settings
            ' below, because together they define which criteria are loaded.
            .ID_LRT = ID_LRT
            .Bundesland = _App.System.Bundesland
            .Jahr = Jahr

        End With

        ' When the selected site is the partial area (TF), parameters come from the add-in option
        ' and the supplementary info is grouped. Any other selection is treated as the study area
        ' (UG).
        If Standard.Components.clsGlobalFunctions.GUID_Equal(GUID_Ort, GUID_Ort_TF) = True Then

            With FFHKBSLRTItems
                .AddParameter = _App.Optionen.AddInSettings.FFHUseBewertungTGs
                .AddEmptyParameter = IsShowEmptyParameters
                .AddZusatzInfo = IsShowZusatzinfos
                .UseZusatzInfoTG = True
                .GUID_Ort = GUID_Ort_TF

            End With
            ' _GUID_Ort_Grid remembers which site the grid shows; RefreshButtons uses it to hide
            ' the overall-rating panel for a partial area.
            _GUID_Ort_Grid = GUID_Ort_TF

        Else

            'Bei Anzeige eines UG immer die Einzeldaten anzeigen
            With FFHKBSLRTItems
                ' A study area always gets parameter rows, whatever the add-in option says.
                .AddParameter = True
                .AddEmptyParameter = IsShowEmptyParameters
                .AddZusatzInfo = IsShowZusatzinfos
                .UseZusatzInfoTG = False
                .GUID_Ort = GUID_Ort_UG

            End With
            _GUID_Ort_Grid = GUID_Ort_UG

        End If

        RefreshHeader()

        ' The group box caption becomes the habitat type's technical name, looked up by ID from
        ' the in-memory data.
        grpBewertungen.Text = Standard.Controls.DevEx.Beschriftung.Wortgetreu(_App.NetObjects.MemoryData.GetValue(BaseClasses.clsMemoryData.eMemoryDataType.LRTName_DE, _ID_LRT, BaseClasses.clsEnums.eSprache.Fachbegriff))

        'Tabelle holen
        mTable = FFHKBSLRTItems.DataTable

        'Artenlistendaten holen und prüfen, ob die GUID der Bewertung in der Artenliste vorkommt
        IDs_LRTArten.Clear()

        'Limitierte Artenliste suchen und Kriterien herausfinden
        For Each mRow As DataRow In mTable.Rows

            'Nur Datensätze mit ID_LRTArtenliste
            If CInt(Standard.Components.clsGlobalFunctions.NZ(mRow.Item("ID_LRTArtenliste"), 0)) = 0 Then Continue For

            ' Rows without a species-list ID or a KBSLRT ID get no entry in IDs_LRTArten.
            If CInt(Standard.Components.clsGlobalFunctions.NZ(mRow.Item("ID_KBSLRT"), 0)) = 0 Then Continue For

            ' The species IDs are looked up by the row's rating GUID; a missing GUID becomes an
            ' empty string.
            mIDs_LRTArtenliste = _App.NetObjects.Functions.GetFFHLRTBewertungArten(_App, Standard.Components.clsGlobalFunctions.NZ(mRow.Item("GUID_Bewertung"), "").ToString)

            ' IDs_LRTArten is keyed by ID_KBSLRT, so only the first row per key is stored. The
            ' lookup above still runs for the later duplicate rows, but its result is thrown away.
            If IDs_LRTArten.ContainsKey(CInt(Standard.Components.clsGlobalFunctions.NZ(mRow.Item("ID_KBSLRT"), 0))) = True Then Continue For

            IDs_LRTArten.Add(CInt(Standard.Components.clsGlobalFunctions.NZ(mRow.Item("ID_KBSLRT"), 0)), mIDs_LRTArtenliste)

        Next

        ' The data source is set first, because the column settings that follow refer to columns
        ' of mTable.
        With DataGrid_Bewertungen
            'Datengrid aktualisieren
            .SetDataSource(mTable, False, False)
            ' Symbols are applied right after binding, before any column is hidden or renamed.
            SymboleSetzen(DataGrid_Bewertungen)

            'Sichtbarkeit von einzelnen Spalten steuern
            .SpalteSichtbar("ID_KBSLRT") = False
            .SpalteSichtbar("ID_KBSLRTGruppe") = False
            .SpalteSichtbar("ID_Mapping") = False
            .SpalteSichtbar("ID_DataType") = False
            .SpalteSichtbar("IDs_Required") = False
            .SpalteSichtbar("ID_RequiredGroup") = False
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
            .SpalteSichtbar("ID_LRTArtenliste") = False
            .SpalteSichtbar("Anzahl_Logs") = False
            .SpalteSichtbar("Flag_Veraltet") = False

            'Spaltenüberschriften ggf. anpassen
            .SpalteUeberschrift("Kriterium") = "Zusatzinformation / Merkmal"
            .SpalteUeberschrift("Bewertung_Text") = "Bewertung"
            .SpalteUeberschrift("Bewertung_Gutachterlich_Text") = "Gutachterlich"
            .SpalteUeberschrift("Wert_Grid") = "Wert / Begründung"
            .SpalteUeberschrift("Artenliste_Anzahl") = "Arten"
            .SpalteUeberschrift("Img_Bundesland") = ""
            .SpalteUeberschrift("Img_Gutachterlich_Begruendung") = ""
            .SpalteUeberschrift("Img_Bemerkung") = ""
            .SpalteUeberschrift("Img_Status") = ""

            'Kurzinfos für Spalten festlegen
            .SpalteKurzinfoUeberschrift("Img_Gutachterlich_Begruendung") = "Begründung für gutachterliche Bewertung"
            .SpalteKurzinfoUeberschrift("Img_Bemerkung") = "Bemerkung zum Merkmal"
            .SpalteKurzinfoUeberschrift("Img_Status") = "Status des Merkmals"

            ' The four image columns are fixed at 40 pixels. The species and rating columns use
            ' class constants, so both rating columns stay the same width.
            .SpalteBreiteFest("Img_Bundesland") = 40
            .SpalteBreiteFest("Img_Gutachterlich_Begruendung") = 40
            .SpalteBreiteFest("Img_Bemerkung") = 40
            .SpalteBreiteFest("Img_Status") = 40
            .SpalteBreiteFest("Artenliste_Anzahl") = cBreiteArtenspalte
            .SpalteBreiteFest("Bewertung_Text") = cBreiteBewertungsspalte
            .SpalteBreiteFest("Bewertung_Gutachterlich_Text") = cBreiteBewertungsspalte

            'Spaltenbreiten festlegen: Kriterium und Beschreibung den "Rest" des Grids auffüllen lassen
            .SpalteFuellgewicht("Kriterium") = 50
            ' With equal weights of 50, Kriterium and Wert_Grid split the remaining grid width
            ' evenly.
            .SpalteFuellgewicht("Wert_Grid") = 50

            'Spaltensortierung generell in allem abschalten
            .SpalteSortierenErlaubt("Img_Bundesland") = False
            .SpalteSortierenErlaubt("Img_Gutachterlich_Begruendung") = False
            .SpalteSortierenErlaubt("Img_Bemerkung") = False
            .SpalteSortierenErlaubt("Img_Status") = False

            .SpalteSortierenErlaubt("Artenliste_Anzahl") = False
            .SpalteSortierenErlaubt("Kriterium") = False
            .SpalteSortierenErlaubt("Bewertung_Text") = False
            .SpalteSortierenErlaubt("Bewertung_Gutachterlich_Text") = False
            .SpalteSortierenErlaubt("Wert_Grid") = False

            .SpalteAnlaufbar("Img_Bundesland") = False
            .SpalteAnlaufbar("Kriterium") = False
            .SpalteAnlaufbar("Artenliste_Anzahl") = False
            .SpalteAnlaufbar("Img_Gutachterlich_Begruendung") = False
            .SpalteAnlaufbar("Img_Bemerkung") = False
            .SpalteAnlaufbar("Img_Status") = False

        End With

        ' The observer GUID is worked out again from the newly loaded rows, not carried over from
        ' an earlier load.
        mGUID_Beobachter = ""

        For Each mRow As DataRow In mTable.Rows

            ' Only the first non-blank GUID_Beobachter is taken; later rows cannot overwrite it.
            ' If every row is blank, _GUID_Beobachter ends up empty.
            If mGUID_Beobachter.Trim = "" AndAlso
                Standard.Components.clsGlobalFunctions.NZ(mRow("GUID_Beobachter"), "").ToString.Trim <> "" Then

                'Aktuelle GUID des Beobachters festhalten
                mGUID_Beobachter = Standard.Components.clsGlobalFunctions.NZ(mRow("GUID_Beobachter"), "").ToString.Trim

            End If

        Next

        'Aktuelle Beobachter-GUID speichern
        _GUID_Beobachter = mGUID_Beobachter

        'Style der Daten anpassen und Status der Zeile anzeigen
        RefreshRowStyle(False)

        'Berechtigungsprüfung durchführen: State der Bewertungsmerkmale prüfen
        Dim mListe_ErrorMessage As List(Of udtCheckFFHItems) = Application.NetObjects.Functions.CheckFFHLRTMerkmale(Application, ID_LRT, GUID_Ort, Jahr, _App.System.Bundesland)

        ' An empty result list from CheckFFHLRTMerkmale means no criterion failed its check, so
        ' the error button is hidden.
        If mListe_ErrorMessage.Count = 0 Then

            cmdHasErrorsBewertungen.Visible = False

        Else

            For Each mUDT As udtCheckFFHItems In mListe_ErrorMessage

                ' Messages are joined with "|" and the separator is expanded afterwards. For
                ' example, items "X: a" and "Y: b" give "X: a|Y: b".
                If mSbErrorMessage.Length > 0 Then mSbErrorMessage.Append("|")

                mSbErrorMessage.Append($"{mUDT.Kriterium}: {mUDT.ErrorMessage}")

            Next

            cmdHasErrorsBewertungen.Visible = True

            ' The tooltip separates messages with single line breaks, while Tag uses blank lines
            ' between them, for a roomier display elsewhere.
            cmdHasErrorsBewertungen.ToolTip = mSbErrorMessage.ToString.Replace("|", vbNewLine)
            cmdHasErrorsBewertungen.Tag = mSbErrorMessage.ToString.Replace("|", vbNewLine & vbNewLine)

        End If

        ' Listeners are notified only after the grid, the observer GUID and the error button are
        ' all up to date.
        RaiseEvent BewertungenLoaded()

        _IsLoadingGrid = False

        ' Restores the cursor that was set to WaitCursor once the connection check had passed.
        Cursor.Current = Cursors.Default

    End Sub

#End Region

#Region "Allgemein"

    ''' <summary>
    ''' die Oberfläche aktualisieren
    ''' </summary>
    Public Sub RefreshButtons()

        'Panel 1 von Grid und Zusatzdaten
        If IsShowOrtsdaten = True Then

            ' Panel 1 of the main splitter shows the grid together with the site data.
            PanelSichtbarSetzen(SplitterMain, 1, True)

        Else

            PanelSichtbarSetzen(SplitterMain, 1, False)

        End If

        'Panel 2 von Gesamtbewertungen und Maßnahmengrid (rechte Seite)
        If IsShowGesamtbewertungen = True Then

            ' The toggle button shows the flag's state, but panel 2 opens only when a site is set
            ' and the grid is not showing the partial area.
            KnopfSetzen(cmdGesamtbewertungen, True)

            Dim mVisible As Boolean = True

            If GUID_Ort.Trim = "" Then mVisible = False
            If Standard.Components.clsGlobalFunctions.GUID_Equal(_GUID_Ort_Grid, GUID_Ort_TF) = True Then mVisible = False

            PanelSichtbarSetzen(SplitterGrid, 2, mVisible)

        Else

            KnopfSetzen(cmdGesamtbewertungen, False)

            PanelSichtbarSetzen(SplitterGrid, 2, False)

        End If

        ' The panel's real visibility is queried here, not the flag, because panel 2 can stay
        ' hidden even when IsShowGesamtbewertungen is True.
        If PanelSichtbar(SplitterGrid, 2) Then

            'Höhen der einzelnen Elemente anpassen
            HoeheGesamtbewertungAnpassen()
            'Übrige Bereiche mit nachreichen
            HoeheGesamtbewertungNachreichen()

            ' Row styles are refreshed only after the panel heights have been adjusted.
            RefreshRowStyle(True)

        End If

        If IsShowZusatzinfos = True Then

            KnopfSetzen(cmdZusatzinfos, True)

        Else

            KnopfSetzen(cmdZusatzinfos, False)

        End If

        If IsShowEmptyParameters = True Then

            KnopfSetzen(cmdEmptyData, True)

        Else

            KnopfSetzen(cmdEmptyData, False)

        End If

        If IsShowParameterInfos = True Then

            KnopfSetzen(cmdParameterInfos, True)

            InfoBar.Visible = True

        Else

            KnopfSetzen(cmdParameterInfos, False)

            InfoBar.Visible = False

        End If

        ' All site actions start out disabled and are enabled again below, so a stale state cannot
        ' survive a change of site.
        cmdShowMap.Enabled = False
        cmdEdit.Enabled = False
        cmdShowPDF.Enabled = False
        cmdReload.Enabled = False
        cmdSave.Enabled = False
        cmdCopy.Enabled = False
        cmdOtherData.Enabled = False

        ' A study area is needed for the map, PDF and other-data actions. Editing, reloading,
        ' saving and copying also need CanStore.
        If Not Ort_UG Is Nothing Then

            cmdShowMap.Enabled = True
            cmdShowPDF.Enabled = True
            cmdOtherData.Enabled = True

            If CanStore = True Then

                cmdEdit.Enabled = True
                cmdReload.Enabled = True
                cmdSave.Enabled = True
                cmdCopy.Enabled = True

            End If

        End If

        ' Both grids turn read-only whenever CanEdit is False, whichever site is selected.
        DataGrid_Bewertungen.IsReadOnly = Not CanEdit
        DataGrid_Gesamtbewertung.IsReadOnly = Not CanEdit

        'Eigentlich nicht verfügbar im Modul (wird vom Fenster aus gesteuert)
        cmdEmptyData.Visible = False
        ' These toggle buttons are hidden after their pressed state has already been set above, so
        ' that state is kept for whatever else controls the flags.
        cmdGesamtbewertungen.Visible = False
        cmdParameterInfos.Visible = False
        cmdZusatzinfos.Visible = False

    End Sub

    ''' <summary>
    ''' Werte eintragen und Knöpfe abhängig vom Status des Grids aktualisieren 
    ''' </summary>
    Public Sub RefreshStatusBar()

        Dim mBewertung As Integer

        ' Merkmale counts the rows that are included; Bewertungen counts only those that also
        ' carry a rating above zero.
        Dim mAnzahlMerkmale As Integer = 0
        Dim mAnzahlBewertungen As Integer = 0
        Dim mMinWert As Integer = 0
        Dim mMaxWert As Integer = 0
        Dim mGesamtbewertung As Integer = 0
        Dim mDurchschnitt As Double

        ' With an empty grid there is nothing to reload or save, so both buttons are disabled
        ' whatever CanStore says.
        If DataGrid_Bewertungen.AnzahlZeilen = 0 Then

            BewertungenStand = $"keine Merkmale, keine Bewertungen"

            cmdReload.Enabled = False
            cmdSave.Enabled = False

        Else

            'Bewertung in eine Variable holen und bewerten
            For i As Integer = 0 To DataGrid_Bewertungen.AnzahlZeilen - 1

                Dim mDataType As BaseClasses.clsEnums.eFFHDataType = CType(Standard.Components.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "ID_DataType"), 0), BaseClasses.clsEnums.eFFHDataType)

                ' Rows whose data type is between 6 and 17 are left out of both counts.
                Select Case CInt(mDataType)
                    Case 6 To 17
                        Continue For
                End Select

                mAnzahlMerkmale += 1

                ' The expert (gutachterlich) rating takes priority. The computed Bewertung_Grid is
                ' used only when the expert value is missing or below 1.
                mBewertung = CInt(Standard.Components.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Gutachterlich_Grid"), 0))

                If mBewertung < 1 Then mBewertung = CInt(Standard.Components.clsGlobalFunctions.NZ(DataGrid_Bewertungen.Wert(i, "Bewertung_Grid"), 0))

                ' Ratings of 0 or less count as unrated and are left out of the sum and the
                ' extremes.
                If mBewertung > 0 Then

                    mAnzahlBewertungen += 1
                    mGesamtbewertung += mBewertung

                    ' The highest number is reported as the worst value. For example, ratings 1, 2
                    ' and 3 give 3 ratings, a sum of 6, an average of 2.0 and a worst value of 3.
                    If mBewertung > mMaxWert Then mMaxWert = mBewertung
                    If mBewertung < mMinWert Or mMinWert = 0 Then mMinWert = mBewertung

                End If

            Next

            ' This check prevents a division by zero; the average is used only in the branches
            ' that have at least one rating.
            If mAnzahlBewertungen > 0 Then

                mDurchschnitt = mGesamtbewertung / mAnzahlBewertungen

            End If

            If mAnzahlBewertungen = 0 Then

                BewertungenStand = $"{mAnzahlMerkmale} Merkmale, keine Bewertungen"

            ElseIf mAnzahlBewertungen = 1 Then

                ' The singular wording is used for exactly one rating; the average then equals
                ' that rating.
                BewertungenStand = $"{mAnzahlMerkmale} Merkmale, 1 Bewertung (Durchschnitt: {Math.Round(mDurchschnitt, 1)}, Schlechtester Wert: {mMaxWert})"

            Else

                BewertungenStand = $"{mAnzahlMerkmale} Merkmale, {mAnzahlBewertungen} Bewertungen (Durchschnitt: {Math.Round(mDurchschnitt, 1)}, Schlechtester Wert: {mMaxWert})"

            End If

            ' Here the buttons follow CanStore alone and do not check Ort_UG the way
            ' RefreshButtons does.
            cmdReload.Enabled = CanStore
            cmdSave.Enabled = CanStore

        End If

    End Sub

#End Region

End Class
End Namespace
