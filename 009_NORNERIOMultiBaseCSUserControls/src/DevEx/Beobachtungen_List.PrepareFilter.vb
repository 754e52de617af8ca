' Builds the syntax-help menu of the observation list's filter bar and persists the user's column
' choice. PrepareFilter clears the filter bar's syntax items and refills them in a fixed order.
' That order is the help and assistant entries, AND/OR, the category filters, a media-data entry,
' and then either the SQLFilterItems collection or DBMS-specific sample clauses. Bat-banding
' samples come last. Which groups appear depends on IsUseSimpleSyntaxHelp, the app edition, the
' app type, the DBMS and an add-in option. The column-selection handler saves the checked columns
' as one pipe-joined string and then reloads the list and its category icons.
Namespace DevEx
Partial Public Class Beobachtungen_List
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    ''' <summary>
    ''' Rebuilds the whole syntax menu on each call and sets _FilterBar_HasBatBaseItems to match
    ''' what was added. With simple help on, only help, AND/OR, the media entry and fixed sample
    ''' clauses are offered.
    ''' </summary>
    Private Sub PrepareFilter()

        Dim strTitle As String

        ' These guards leave silently before anything is touched. The previous menu items then
        ' stay in place, and _FilterBar_HasBatBaseItems keeps whatever value it had before.
        If _Dataset Is Nothing Then Exit Sub
        If _Dataset.Tables(0) Is Nothing Then Exit Sub
        If _FilterBar Is Nothing Then Exit Sub

        With _FilterBar
            .IsLoadSaveVisible = True
            .IsSyntaxVisible = True

            ' Clearing first lets PrepareFilter be called repeatedly without piling up duplicate
            ' entries.
            .SyntaxItems.Clear()

            .SyntaxItems.AddItem("Syntaxhilfe", "", True)
            ' Here the value passed is an eFilterType member rather than SQL text, as in the "Nach
            ' ..." category entries below. So one menu holds both literal clauses and filter-type
            ' codes.
            If Not IsUseSimpleSyntaxHelp Then .SyntaxItems.AddItem("Filter-Assistent", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.AssistantMultiTable, True)
            .SyntaxItems.AddSeparator()

            .SyntaxItems.AddItem("UND Verknüpfung", "AND", True)
            .SyntaxItems.AddItem("ODER Verknüpfung", "OR", True)
            .SyntaxItems.AddSeparator()

            If _App.Version.AppEdition <> NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.BaseUser Then
                If Not IsUseSimpleSyntaxHelp Then
                    .SyntaxItems.AddItem("Nach Artdaten", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.ArtDaten, True)
                    .SyntaxItems.AddItem("Nach Artensteckbrief (Memo)", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.ArtSteckbrief_Memo, True)
                    .SyntaxItems.AddItem("Nach Artensteckbrief", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.ArtSteckbrief, True)
                    .SyntaxItems.AddItem("Nach Aufnahmedaten", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.AufnahmeDaten, True)
                    .SyntaxItems.AddItem("Nach Aufnahmedetails", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.AufnahmeDetails, True)
                    .SyntaxItems.AddItem("Nach Monitoringdaten", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.TransektMonitoringdaten, True)
                    .SyntaxItems.AddItem("Nach Ortsdaten", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.OrtsDaten, True)
                    .SyntaxItems.AddItem("Nach Ortsdetails", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.OrtsDetails, True)
                    .SyntaxItems.AddItem("Nach Ortstyp", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.OrtsTypen, True)
                    .SyntaxItems.AddItem("Nach Phänogramm", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.Phaenogramm, True)
                    .SyntaxItems.AddItem("Nach weiteren Anzahlfeldern", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.WeitereAnzahlfelder, True)
                    ' Inside the non-BaseUser block, weather filtering is offered only for the
                    ' TrackingData app type.
                    If _App.Version.AppType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppType.TrackingData Then
                        .SyntaxItems.AddItem("Nach Wetterdaten", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.Wetterdaten, True)
                    End If

                    'Zusatzfelder hinzufügen
                    .SyntaxItems.AddItem("Nach Zusatzfeldern", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.Zusatzfelder, True)

                    .SyntaxItems.AddSeparator()
                End If
            End If

            ' Added in every mode and edition. The subquery keeps records whose GUID_Daten appears
            ' as a GUID_Parent in tblFilesMapping.
            .SyntaxItems.AddItem("Datensätze mit Mediendaten", "tblDaten.GUID_Daten IN (SELECT GUID_Parent FROM tblFilesMapping)", True)

            If Not IsUseSimpleSyntaxHelp Then
                If _App.Version.AppType = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppType.TrackingData Then
                    If _App.Version.AppEdition = NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.BaseUser Then
                        .SyntaxItems.AddItem("Nach Wetterdaten", NORNERIO.MultiBaseCS.BaseClasses.clsFilterFields.eFilterType.Wetterdaten, True)
                    End If
                End If
            End If

            If Not IsUseSimpleSyntaxHelp Then
                .SyntaxItems.AddSeparator()

                ' Advanced mode appends every entry of Beobachtungen.SQLFilterItems. Each key
                ' becomes the menu title and each value is passed unchanged as the item's syntax,
                ' in the collection's enumeration order.
                For Each k As System.Collections.DictionaryEntry In Beobachtungen.SQLFilterItems

                    ' CStr requires every key in SQLFilterItems to be convertible to a string,
                    ' otherwise the conversion throws here.
                    strTitle = CStr(k.Key)
                    .SyntaxItems.AddItem(strTitle, k.Value, True)

                Next
            Else
                .SyntaxItems.AddSeparator()

                ' Simple mode offers fixed example clauses. Oracle and PostgreSQL compare text
                ' case-sensitively with LIKE by default, so their variants wrap both sides in
                ' UPPER. The other branch uses plain LIKE and CAST/CONVERT date syntax.
                Select Case _App.Database.DBMS
                    Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle,
                        NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                        .SyntaxItems.AddItem("Art_Deutsch", "UPPER(Art_Deutsch) LIKE UPPER('Biber')", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich", "UPPER(Art_Wissenschaftlich) LIKE UPPER('Castor fiber')", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich (gültig)", "UPPER(TabArtenParent.Art_wissenschaftlich) LIKE UPPER('Castor fiber')", True)
                        .SyntaxItems.AddItem("Beobachter", "UPPER(Beobachter) LIKE UPPER('Mustermann, Max')", True)
                        ' TO_DATE with the 'DD.MM.YYYY' mask matches the dotted day-month-year
                        ' literal in the sample.
                        .SyntaxItems.AddItem("Datum", "tblDaten.Datum = TO_DATE('27.05.2020','DD.MM.YYYY')", True)
                        .SyntaxItems.AddItem("Herkunft", "UPPER(Herkunft) LIKE UPPER('Name der Herkunft')", True)
                        .SyntaxItems.AddItem("Nachweistyp", "UPPER(Nachweistyp) LIKE UPPER('Sicht: Sichtbeobachtung')", True)
                        ' Now.Year is read each time the menu is rebuilt, so the sample always
                        ' filters on the current calendar year.
                        .SyntaxItems.AddItem("Jahr", "Jahr=" & Now.Year, True)
                        .SyntaxItems.AddItem("Qualität", "UPPER(Qualitaet) LIKE UPPER('Geprüft: sicher')", True)
                    Case Else
                        .SyntaxItems.AddItem("Art_Deutsch", "Art_Deutsch LIKE 'Biber'", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich", "Art_Wissenschaftlich LIKE 'Castor fiber'", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich (gültig)", "TabArtenParent.Art_wissenschaftlich LIKE 'Castor fiber'", True)
                        .SyntaxItems.AddItem("Beobachter", "Beobachter LIKE 'Mustermann, Max'", True)
                        .SyntaxItems.AddItem("Datum", "CAST(tblDaten.Datum AS DATE) = CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", True)
                        .SyntaxItems.AddItem("Herkunft", "Herkunft LIKE 'Name der Herkunft'", True)
                        .SyntaxItems.AddItem("Nachweistyp", "Nachweistyp LIKE 'Sicht: Sichtbeobachtung'", True)
                        .SyntaxItems.AddItem("Jahr", "Jahr=" & Now.Year, True)
                        .SyntaxItems.AddItem("Qualität", "Qualitaet LIKE 'Geprüft: sicher'", True)
                End Select
            End If

            ' The bat-banding samples need three conditions: advanced mode, the
            ' IsShowModul_BatBase add-in option, and a non-BaseUser edition. Each failing
            ' condition has its own Else that clears _FilterBar_HasBatBaseItems.
            If Not IsUseSimpleSyntaxHelp Then

                If _App.Optionen.AddInSettings.IsShowModul_BatBase Then

                    If _App.Version.AppEdition <> NORNERIO.MultiBaseCS.BaseClasses.clsEnums.eAppEdition.BaseUser Then

                        .SyntaxItems.AddSeparator()

                        ' This uses the same DBMS split as the simple samples. The
                        ' Oracle/PostgreSQL clauses add UPPER around text comparisons, while
                        ' numeric and flag comparisons are identical in both branches.
                        Select Case _App.Database.DBMS
                            Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eOracle,
                                NORNERIO.Standard.BaseClasses.Enums.eDBMS.ePostGreSQL
                                .SyntaxItems.AddItem("Aktenzeichen", "UPPER(tblDatenZusatz.Aktenzeichen) LIKE UPPER('B 132')", True)
                                .SyntaxItems.AddItem("Alter", "tblDaten.ID_Alter IN (SELECT ID_Alter FROM tblAlter WHERE UPPER(Altersdefinition) LIKE UPPER('adultus'))", True)
                                .SyntaxItems.AddItem("Benachrichtigt", "tblDatenZusatz.Flag_Benachrichtigt = 1", True)
                                .SyntaxItems.AddItem("Beringung", "tblDaten.ID_Fundtyp = 540", True)
                                .SyntaxItems.AddItem("Flugrichtung", "UPPER(tblDatenZusatz.Flugrichtung) LIKE UPPER('SW')", True)
                                .SyntaxItems.AddItem("Flugstrecke", "tblDatenZusatz.Flugstrecke > 20000", True)
                                .SyntaxItems.AddItem("Geschlecht", "tblDatenZusatz.ID_Geschlecht = 1", True)
                                .SyntaxItems.AddItem("Gewicht", "tblDaten.Masse > 10", True)
                                .SyntaxItems.AddItem("Länge 5. Finger", "tblDaten.Len5Finger > 5", True)
                                .SyntaxItems.AddItem("Länge Daumenkralle", "tblDaten.LenDaumen > 10", True)
                                .SyntaxItems.AddItem("Länge Unterarm", "tblDaten.LenUnterarm > 50", True)
                                .SyntaxItems.AddItem("Publiziert", vbTab & "tblDatenZusatz.Flag_Publiziert = 1 ", True)
                                .SyntaxItems.AddItem("Quartiertyp", "tblDaten.ID_Quartiertyp IN (SELECT ID_Quartiertyp FROM tblQuartiertyp WHERE UPPER(Quartiertyp) LIKE UPPER('Wochenstube'))", True)
                                .SyntaxItems.AddItem("Ringnummer", "UPPER(tblDaten.Ringnummer) LIKE UPPER('C45977')", True)
                                ' The IN subquery matches records by an earlier ring number kept
                                ' in tblRingnummerHistory, not by the current tblDaten.Ringnummer
                                ' used in the entry above.
                                .SyntaxItems.AddItem("Alte Ringnummer", "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblRingnummerHistory WHERE UPPER(Ringnummer) LIKE UPPER('Z73510'))", True)
                                .SyntaxItems.AddItem("Tagesdifferenz", "tblDatenZusatz.Tagesdifferenz > 365", True)
                                .SyntaxItems.AddItem("Unklare Meldung", "tblDatenZusatz.ID_UnklareMeldung = 2", True)
                                .SyntaxItems.AddItem("Verletzung: Art der Verletzung", "tblDatenZusatz.ID_Verletzung IN (SELECT ID_URef FROM tblUserRefList WHERE ID_UF=46 AND UPPER(ItemValue) LIKE UPPER('Ring in Unterarm eingewachsen'))", True)
                                .SyntaxItems.AddItem("Verletzung: Körperseite", "tblDatenZusatz.ID_Koerperseite IN (SELECT ID_URef FROM tblUserRefList WHERE ID_UF=45 AND UPPER(ItemValue) LIKE UPPER('links'))", True)
                                .SyntaxItems.AddItem("Verletzung: Aktueller Zustand", "tblDatenZusatz.ID_AktuellerZustand IN (SELECT ID_URef FROM tblUserRefList WHERE ID_UF=47 AND UPPER(ItemValue) LIKE UPPER('verheilte Wunde, trocken'))", True)
                                .SyntaxItems.AddItem("Wiederfund", "tblDaten.ID_Fundtyp = 542", True)
                                .SyntaxItems.AddItem("Zeitdifferenz", "UPPER(tblDatenZusatz.Zeitdifferenz) LIKE UPPER('10%')", True)
                            Case Else

                                .SyntaxItems.AddItem("Aktenzeichen", "tblDatenZusatz.Aktenzeichen LIKE 'B 132'", True)
                                .SyntaxItems.AddItem("Alter", "tblDaten.ID_Alter IN (SELECT ID_Alter FROM tblAlter WHERE Altersdefinition LIKE 'adultus')", True)
                                .SyntaxItems.AddItem("Benachrichtigt", "tblDatenZusatz.Flag_Benachrichtigt = 1", True)
                                .SyntaxItems.AddItem("Beringung", "tblDaten.ID_Fundtyp = 540", True)
                                .SyntaxItems.AddItem("Flugrichtung", "tblDatenZusatz.Flugrichtung LIKE 'SW'", True)
                                .SyntaxItems.AddItem("Flugstrecke", "tblDatenZusatz.Flugstrecke > 20000", True)
                                .SyntaxItems.AddItem("Geschlecht", "tblDatenZusatz.ID_Geschlecht = 1", True)
                                .SyntaxItems.AddItem("Gewicht", "tblDaten.Masse > 10", True)
                                .SyntaxItems.AddItem("Länge 5. Finger", "tblDaten.Len5Finger > 5", True)
                                .SyntaxItems.AddItem("Länge Daumenkralle", "tblDaten.LenDaumen > 10", True)
                                .SyntaxItems.AddItem("Länge Unterarm", "tblDaten.LenUnterarm > 50", True)
                                .SyntaxItems.AddItem("Publiziert", vbTab & "tblDatenZusatz.Flag_Publiziert = 1 ", True)
                                .SyntaxItems.AddItem("Quartiertyp", "tblDaten.ID_Quartiertyp IN (SELECT ID_Quartiertyp FROM tblQuartiertyp WHERE Quartiertyp LIKE 'Wochenstube')", True)
                                .SyntaxItems.AddItem("Ringnummer", "tblDaten.Ringnummer LIKE 'C45977'", True)
                                .SyntaxItems.AddItem("Alte Ringnummer", "tblDaten.GUID_Daten IN (SELECT tblRingnummerHistory.GUID_Daten FROM tblRingnummerHistory WHERE tblRingnummerHistory.Ringnummer LIKE 'Z73510')", True)
                                .SyntaxItems.AddItem("Tagesdifferenz", "tblDatenZusatz.Tagesdifferenz > 365", True)
                                .SyntaxItems.AddItem("Unklare Meldung", "tblDatenZusatz.ID_UnklareMeldung = 2", True)
                                .SyntaxItems.AddItem("Verletzung: Art der Verletzung", "tblDatenZusatz.ID_Verletzung IN (SELECT ID_URef FROM tblUserRefList WHERE ID_UF=46 AND ItemValue LIKE 'Ring in Unterarm eingewachsen')", True)
                                .SyntaxItems.AddItem("Verletzung: Körperseite", "tblDatenZusatz.ID_Koerperseite IN (SELECT ID_URef FROM tblUserRefList WHERE ID_UF=45 AND ItemValue LIKE 'links')", True)
                                .SyntaxItems.AddItem("Verletzung: Aktueller Zustand", "tblDatenZusatz.ID_AktuellerZustand IN (SELECT ID_URef FROM tblUserRefList WHERE ID_UF=47 AND ItemValue LIKE 'verheilte Wunde, trocken')", True)
                                .SyntaxItems.AddItem("Wiederfund", "tblDaten.ID_Fundtyp = 542", True)
                                .SyntaxItems.AddItem("Zeitdifferenz", "tblDatenZusatz.Zeitdifferenz LIKE '10*'", True)
                        End Select

                        ' This flag records whether the bat-banding entries are currently in the
                        ' list. In simple help mode it is set to False.
                        _FilterBar_HasBatBaseItems = True
                    Else
                        ' After a complete run the flag is True only when the bat entries were
                        ' actually appended in this call. Other code can therefore rely on it to
                        ' reflect the current menu.
                        _FilterBar_HasBatBaseItems = False
                    End If
                Else
                    _FilterBar_HasBatBaseItems = False
                End If
            Else
                _FilterBar_HasBatBaseItems = False
            End If
        End With

    End Sub

    ''' <summary>
    ''' Persists the columns checked in the column selector and reloads the list so the new column
    ''' set takes effect.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick

        Dim strColumnsUser As String
        Dim oList As List(Of String)

        Dim oStr As New System.Text.StringBuilder

        ' The checked items come back in the selector's order, and that order is kept in the saved
        ' string.
        oList = _ColSelection.CheckedItems(False)

        For Each strItem As String In oList
            ' The separator is decided by testing the builder's current text rather than an index.
            ' Items that trim to nothing therefore add no text, and the first non-empty item gets
            ' no leading pipe. For example, " Art", "Datum " give "Art|Datum". An empty selection
            ' gives an empty string.
            If oStr.ToString = "" Then
                oStr.Append(strItem.ToString.Trim)
            Else
                oStr.Append("|" & strItem.ToString.Trim)
            End If
        Next

        strColumnsUser = oStr.ToString

        ' The string is stored under the "Columns" setting for this control's cRegistryName, keyed
        ' by the application title. So the saved choice is tied to both the app and this list.
        _App.NetObjects.Registry.Save34uFormSetting(Application.Version.AppTitle, cRegistryName, "Columns", strColumnsUser)

        ' The reload comes after the save, so the list is rebuilt from the new column setting. The
        ' category icons are refreshed only after that reload.
        RefreshList(True, NORNERIO.MultiBaseCS.BaseClasses.clsBeobachtungenList.RefreshListType.UserSettings, False)
        RefreshKategorieIcons()

    End Sub

End Class
End Namespace
