' Builds the syntax-help menu of the observation list's filter bar and stores the user's column
' choice. PrepareFilter rebuilds the menu entries in a fixed order: general help, AND/OR
' operators, field-group entries, a media filter, then list-specific or sample SQL snippets, and
' last, optional ringing-related examples. It records in _FilterBar_HasBatBaseItems whether that
' last group was added. The column-selection apply handler joins the checked column names with
' "|", saves them as a registry setting and then refreshes the list. Both methods rely on shared
' members of the partial class: _Dataset, _FilterBar, _App, _ColSelection and
' IsUseSimpleSyntaxHelp.
Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.Classes
Imports NORNERIO.Standard.DevXpress19
Imports NORNERIO.Standard.RessourcenFiles
Imports NORNERIO.Standard.RessourcenFiles.Files
Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports DevExpress.XtraBars

Partial Public Class Beobachtungen_List
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds the filter bar's syntax menu from scratch. It leaves the menu and
    ''' _FilterBar_HasBatBaseItems untouched if the dataset, its first table or the filter bar is
    ''' missing, so an earlier menu stays in place.
    ''' </summary>
    Private Sub PrepareFilter()
        If _Dataset Is Nothing Then Exit Sub
        If _Dataset.Tables(0) Is Nothing Then Exit Sub

        If _FilterBar Is Nothing Then Exit Sub

        With Me._FilterBar
            .IsLoadSaveVisible = True
            .IsSyntaxVisible = True

            ' Clearing first lets this method be called repeatedly; without it every call would
            ' append a second copy of each entry.
            .SyntaxItems.Clear()
            .SyntaxItems.AddItem("Syntaxhilfe", "", True)
            ' This entry and the field-group entries below pass a clsFilterFields.eFilterType
            ' value instead of SQL text. They appear only when the simple syntax help is off.
            If Not IsUseSimpleSyntaxHelp Then
                .SyntaxItems.AddItem("Filter-Assistent", clsFilterFields.eFilterType.Beobachtungen_Query_Builder, True)
            End If

            .SyntaxItems.AddSeparator()

            ' Entries that insert the plain SQL connectors, so the user can join several
            ' conditions into one filter expression.
            .SyntaxItems.AddItem("UND Verknüpfung", "AND", True)
            .SyntaxItems.AddItem("ODER Verknüpfung", "OR", True)
            .SyntaxItems.AddSeparator()

            ' The Exchange edition skips the whole field-group block, whatever
            ' IsUseSimpleSyntaxHelp says. When both checks pass, twelve group entries and a
            ' closing separator are added.
            If _App.Version.AppEdition <> eAppEdition.Exchange Then
                If Not IsUseSimpleSyntaxHelp Then
                    .SyntaxItems.AddItem("Nach Artdaten", clsFilterFields.eFilterType.Arten_Standard, True)
                    .SyntaxItems.AddItem("Nach Artensteckbrief (Memo)", clsFilterFields.eFilterType.Arten_Steckbrief_Memos, True)
                    .SyntaxItems.AddItem("Nach Artensteckbrief", clsFilterFields.eFilterType.Arten_Steckbrief, True)
                    .SyntaxItems.AddItem("Nach Aufnahmedaten", clsFilterFields.eFilterType.Aufnahme_Standard, True)
                    .SyntaxItems.AddItem("Nach Aufnahmedetails", clsFilterFields.eFilterType.Aufnahme_Details, True)
                    .SyntaxItems.AddItem("Nach Monitoringdaten", clsFilterFields.eFilterType.Beobachtungen_Monitoring_Daten, True)
                    .SyntaxItems.AddItem("Nach Ortsdaten", clsFilterFields.eFilterType.Orte_Standard, True)
                    .SyntaxItems.AddItem("Nach Ortsdetails", clsFilterFields.eFilterType.Orte_Details, True)
                    .SyntaxItems.AddItem("Nach Ortstyp", clsFilterFields.eFilterType.Orte_Ortstypen, True)
                    .SyntaxItems.AddItem("Nach Phänogramm", clsFilterFields.eFilterType.Arten_Phänogramm, True)
                    .SyntaxItems.AddItem("Nach weiteren Anzahlfeldern", clsFilterFields.eFilterType.Beobachtungen_Anzahlen, True)
                    .SyntaxItems.AddItem("Nach Zusatzfeldern", clsFilterFields.eFilterType.Beobachtungen_Details, True)
                    .SyntaxItems.AddSeparator()
                End If
            End If

            ' Added on every run that gets this far. It keeps only records whose GUID_Daten
            ' appears as a GUID_Parent in tblFilesMapping.
            .SyntaxItems.AddItem("Datensätze mit Mediendaten", "tblDaten.GUID_Daten IN (SELECT GUID_Parent FROM tblFilesMapping)", True)

            If Not IsUseSimpleSyntaxHelp Then
                .SyntaxItems.AddSeparator()

                ' Each entry's Key becomes the menu caption and its Value the inserted text,
                ' passed unchanged. The order follows the enumeration order of
                ' Beobachtungen.SQLFilterItems.
                Dim ItemToAdd As DictionaryEntry
                For Each ItemToAdd In Beobachtungen.SQLFilterItems
                    .SyntaxItems.AddItem(ItemToAdd.Key, ItemToAdd.Value, True)
                Next
            Else
                .SyntaxItems.AddSeparator()

                ' The simple help offers ready-made sample conditions per database. Oracle and
                ' Firebird via ODBC wrap both sides in UPPER() so the LIKE match ignores case, and
                ' they build dates with TO_DATE and a DD.MM.YYYY mask. Every other DBMS gets plain
                ' LIKE and a CONVERT-based date.
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle, eDBMS.Firebird2_1_ODBC
                        .SyntaxItems.AddItem("Art_Deutsch", "UPPER(Art_Deutsch) LIKE UPPER('Biber')", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich", "UPPER(Art_Wissenschaftlich) LIKE UPPER('Castor fiber')", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich (gültig)", "UPPER(TabArtenParent.Art_wissenschaftlich) LIKE UPPER('Castor fiber')", True)
                        .SyntaxItems.AddItem("Beobachter", "UPPER(Beobachter) LIKE UPPER('Mustermann, Max')", True)
                        .SyntaxItems.AddItem("Datum", "tblDaten.Datum = TO_DATE('27.05.2020','DD.MM.YYYY')", True)
                        .SyntaxItems.AddItem("Herkunft", "UPPER(Herkunft) LIKE UPPER('Name der Herkunft')", True)
                        .SyntaxItems.AddItem("Nachweistyp", "UPPER(Nachweistyp) LIKE UPPER('Sicht: Sichtbeobachtung')", True)
                        ' The year is taken when the menu is built, so a menu built in year Y
                        ' inserts "Jahr=Y". It goes stale if the application runs across a year
                        ' change without rebuilding the menu.
                        .SyntaxItems.AddItem("Jahr", "Jahr=" & Now.Year, True)
                        .SyntaxItems.AddItem("Qualität", "UPPER(Qualitaet) LIKE UPPER('Geprüft: sicher')", True)
                    Case Else
                        .SyntaxItems.AddItem("Art_Deutsch", "Art_Deutsch LIKE 'Biber'", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich", "Art_Wissenschaftlich LIKE 'Castor fiber'", True)
                        .SyntaxItems.AddItem("Art_Wissenschaftlich (gültig)", "TabArtenParent.Art_wissenschaftlich LIKE 'Castor fiber'", True)
                        .SyntaxItems.AddItem("Beobachter", "Beobachter LIKE 'Mustermann, Max'", True)
                        ' The date text here is a placeholder pattern the user has to overwrite
                        ' with a real date. Style 102 of CONVERT reads dates in the yyyy.mm.dd
                        ' form.
                        .SyntaxItems.AddItem("Datum", "CAST(tblDaten.Datum AS DATE) = CONVERT(DATETIME, 'JJJJ-MM-TT', 102)", True)
                        .SyntaxItems.AddItem("Herkunft", "Herkunft LIKE 'Name der Herkunft'", True)
                        .SyntaxItems.AddItem("Nachweistyp", "Nachweistyp LIKE 'Sicht: Sichtbeobachtung'", True)
                        .SyntaxItems.AddItem("Jahr", "Jahr=" & Now.Year, True)
                        .SyntaxItems.AddItem("Qualität", "Qualitaet LIKE 'Geprüft: sicher'", True)
                End Select

            End If

            ' With simple syntax help on, no ringing entries are added and the BatBase flag is
            ' set to False.
            If Not IsUseSimpleSyntaxHelp Then
                ' Ringing-related samples need both the BatBase add-in option and a non-Exchange
                ' edition. If either fails, the flag is set to False below.
                If _App.Optionen.AddInSettings.IsShowModul_BatBase AndAlso _App.Version.AppEdition <> eAppEdition.Exchange Then
                    .SyntaxItems.AddSeparator()

                    ' The same DBMS split as above. The Oracle/Firebird branch again wraps text
                    ' comparisons in UPPER(), while numeric and flag comparisons are identical in
                    ' both branches.
                    Select Case _App.Database.DBMS
                        Case eDBMS.eOracle, eDBMS.Firebird2_1_ODBC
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
                            ' Searches for a former ring number by matching records through
                            ' tblRingnummerHistory, not through the current Ringnummer column.
                            .SyntaxItems.AddItem("Alte Ringnummer", "tblDaten.GUID_Daten IN (SELECT GUID_Daten FROM tblRingnummerHistory WHERE UPPER(Ringnummer) LIKE UPPER('Z73510'))", True)
                            .SyntaxItems.AddItem("Tagesdifferenz", "tblDatenZusatz.Tagesdifferenz > 365", True)
                            .SyntaxItems.AddItem("Unklare Meldung", "tblDatenZusatz.ID_UnklareMeldung = 2", True)
                            ' These three injury entries pick user-defined list values from
                            ' tblUserRefList, each filtered by its own ID_UF together with the
                            ' displayed ItemValue.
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

                    ' Every path through the With block sets this flag. After a complete run it
                    ' tells whether the current menu contains the ringing-related entries.
                    _FilterBar_HasBatBaseItems = True
                Else
                    _FilterBar_HasBatBaseItems = False
                End If
            Else
                _FilterBar_HasBatBaseItems = False
            End If

        End With
    End Sub

    ''' <summary>
    ''' Saves the checked columns and reloads the list. Saving comes first, so the refresh runs
    ''' after the new setting is stored.
    ''' </summary>
    Private Sub _ColSelection_ApplyButtonClick() Handles _ColSelection.ApplyButtonClick

        Dim Columns As New Text.StringBuilder
        Dim lst As List(Of String) = _ColSelection.CheckedItems(False)

        For Each Column As String In lst
            ' Only the first non-empty name goes in without a separator. For example, checked
            ' items "Art" and " Datum " give "Art|Datum". A blank first name leaves the builder
            ' empty, so the next name also gets no leading "|".
            If Columns.ToString = "" Then
                Columns.Append(Column.ToString.Trim)
            Else
                Columns.Append("|" & Column.ToString.Trim)
            End If
        Next

        ' The joined string is stored under the value name "Columns", keyed by the application
        ' title and cRegistryName. If nothing is checked, an empty string is stored.
        Me._App.NetObjects.Registry.Save34uFormSetting(Me.Application.Version.AppTitle, cRegistryName, "Columns", Columns.ToString)
        ' Refreshes the list after the registry write above. The meaning of the arguments passed
        ' here depends on RefreshList.
        RefreshList(True, 5, False)

    End Sub


End Class
