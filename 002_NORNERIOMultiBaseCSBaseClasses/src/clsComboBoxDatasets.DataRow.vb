' Turns a combo box list type and the value selected in it into the matching DataRow of that
' list's data. The private DataRow property first picks a dataset through the class's Dataset
' property and stores it in the class-level _TMPDataset field. It then builds a DataTable filter
' expression; the column name and the way the value is written depend on the list type. Numeric
' keys pass through IsNumber, GUID keys through the shared GUID helpers, and text keys are quoted
' with single quotes doubled. The filter runs against the first table of the dataset, and only the
' first matching row is returned. No match, or no usable filter, gives Nothing.
Imports System.Drawing
Imports System.ComponentModel
Imports NORNERIO.Standard.BaseClasses

Partial Public Class clsComboBoxDatasets

#Region "Properties"

    '''<summary>
    '''Liefert den Datensatz zum ausgewählten Wert zurück
    '''</summary>
    Private ReadOnly Property [DataRow](ComboDatasetTyp As eComboDatasetTyp, SelectedValue As String) As DataRow
        Get

            ' Holds the one row handed back to the caller. When several rows match the filter, all
            ' but the first are dropped, so each column chosen below should pick out a single
            ' entry of its list.
            Dim result As DataRow
            ' Receives the array from DataTable.Select, which returns an empty array rather than
            ' Nothing when no row matches. The Length check at the end turns that empty array into
            ' Nothing.
            Dim row() As DataRow
            ' sfilter stays empty when the value is blank, fails its IsNumber check, is an
            ' all-zero GUID in a case that checks for one, or has a list type with no filter
            ' case below. DataTable.Select with an empty expression returns every row, so in
            ' all those cases no search is made and the result is Nothing.
            Dim sfilter As String = ""

            ' This first Select only decides which dataset is searched. The second Select decides
            ' which column is compared. The six BatBase_ and BirdBase_ types named here read from
            ' the Beobachter dataset, so their rows are found by GUID_Beobachter, just as for
            ' Beobachter itself.
            Select Case ComboDatasetTyp
                ' _TMPDataset is a class-level field, not a local variable. It is overwritten on
                ' every call, even when the value turns out blank and Nothing is returned. Any
                ' other member that reads the field afterwards therefore gets the dataset of the
                ' last list type passed here.
                Case eComboDatasetTyp.BatBase_Beringer
                    _TMPDataset = Me.Dataset(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BatBase_BeringerUndFinder
                    _TMPDataset = Me.Dataset(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_Beringer
                    _TMPDataset = Me.Dataset(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                    _TMPDataset = Me.Dataset(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_BeringerGruppen
                    _TMPDataset = Me.Dataset(eComboDatasetTyp.Beobachter)
                Case eComboDatasetTyp.BirdBase_Zentralen
                    _TMPDataset = Me.Dataset(eComboDatasetTyp.Beobachter)
                ' Every remaining list type searches the dataset stored under its own type. That
                ' includes types that have no filter case below; for them the dataset is still
                ' fetched and assigned to the field, but the lookup ends with Nothing.
                Case Else
                    _TMPDataset = Me.Dataset(ComboDatasetTyp)
            End Select

            ' SelectedValue must not be Nothing, because calling Trim on a Nothing string throws a
            ' NullReferenceException before any filter is built. Only this check trims. The filter
            ' cases below use the untrimmed value, so for the text lists any leading or trailing
            ' spaces become part of the quoted literal and must match the stored text exactly.
            If SelectedValue.Trim <> "" Then

                ' Each case names the key column of its list and decides how the value is written.
                ' Numeric keys are written unquoted once IsNumber accepts the value, so a value of
                ' 42 for Voegel gives ID_Art=42. If IsNumber rejects the value, the filter stays
                ' empty. Many list types share a column name such as ID_Art, ID_URef, ID_Referenz,
                ' GUID_Ort or JaNein, because each searches its own dataset.
                Select Case ComboDatasetTyp
                    ' Amphibien_Reptilien and the seven cases after it all match on ID_Art. Their
                    ' rows still come from different datasets, since the first Select sends each
                    ' of these types through Case Else with its own type.
                    Case eComboDatasetTyp.Amphibien_Reptilien
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Fische
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Saeugetiere
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Voegel
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Wirbellose
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Pflanzen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Pilze
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.ArtenSpezielleArtengruppe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue

                    ' Beobachter and the six types mapped onto the Beobachter dataset above share
                    ' one filter on GUID_Beobachter. GUID_Equal compares the value with Guid.Empty
                    ' in string form, and the filter is built only when they differ. A selection
                    ' equal to Guid.Empty therefore returns Nothing without a search. Otherwise
                    ' the value goes to FormatGUID together with the OLE DB connection, and the
                    ' result is appended after the equals sign; braces are removed from it later.
                    Case eComboDatasetTyp.Beobachter
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    ' These six cases repeat the Beobachter line. A new list type that reads the
                    ' Beobachter dataset needs an entry both here and in the first Select. Without
                    ' the first entry it falls to Case Else for its dataset, and without this one
                    ' its filter stays empty.
                    Case eComboDatasetTyp.BatBase_Beringer
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BatBase_BeringerUndFinder
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BirdBase_Beringer
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BirdBase_BeringerGruppen
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BirdBase_Zentralen
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Beobachter=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    ' The Gebiete_ type lists each compare their own ID column.
                    ' Gebiete_Landschaftstyp and the later Landschaftstyp case use the same column
                    ' name, but each gets its dataset from Dataset under its own list type.
                    Case eComboDatasetTyp.Gebiete_Gewaessertyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Gewaessertyp=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Landschaftstyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Landschaftstyp=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_KastenTyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Kastentyp=" & SelectedValue
                    ' Ortstypen through Habitat each compare an ID_ column named after the list.
                    ' For example, a value of 12 for Alter becomes ID_Alter=12.
                    Case eComboDatasetTyp.Ortstypen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Ortstyp=" & SelectedValue
                    Case eComboDatasetTyp.Toleranz
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Toleranz=" & SelectedValue
                    Case eComboDatasetTyp.Reproduktion
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Reproduktion=" & SelectedValue
                    Case eComboDatasetTyp.Nachweistyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Nachweistyp=" & SelectedValue
                    Case eComboDatasetTyp.Alter
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Alter=" & SelectedValue
                    Case eComboDatasetTyp.Besatz
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Besatz=" & SelectedValue
                    Case eComboDatasetTyp.Deckungsgrad
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Deckungsgrad=" & SelectedValue
                    Case eComboDatasetTyp.Einheit
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Einheit=" & SelectedValue
                    Case eComboDatasetTyp.Flaechendeckung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Flaechendeckung=" & SelectedValue
                    Case eComboDatasetTyp.Habitat
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Habitat=" & SelectedValue

                    ' These four location cases do not check GUID_Equal, unlike most GUID cases.
                    ' Any nonblank value, including one equal to Guid.Empty, is formatted and
                    ' searched, so the result depends only on whether the table holds a matching
                    ' GUID_Ort.
                    Case eComboDatasetTyp.BatBase_Beringungsorte
                        sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BirdBase_Beringungsorte
                        sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.BirdBase_Referenzorte
                        sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.Orte
                        sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.Quartiertyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Quartiertyp=" & SelectedValue
                    Case eComboDatasetTyp.Verhalten
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Verhalten=" & SelectedValue
                    ' Text keys are wrapped in single quotes, and each embedded quote is doubled,
                    ' which is how DataTable expressions escape a quote inside a string literal. A
                    ' Region value of Nord'Ost becomes Region='Nord''Ost', which matches the
                    ' stored text Nord'Ost.
                    Case eComboDatasetTyp.Biotop
                        ' The comparison is an exact equality on the whole BiotopText value, not a
                        ' partial or LIKE match. A selection must therefore carry the full stored
                        ' text.
                        sfilter = "BiotopText='" & SelectedValue.Replace("'", "''") & "'"
                    Case eComboDatasetTyp.Region
                        sfilter = "Region='" & SelectedValue.Replace("'", "''") & "'"
                    Case eComboDatasetTyp.Formular_ID
                        sfilter = "FormularID='" & SelectedValue.Replace("'", "''") & "'"
                    Case eComboDatasetTyp.Quelle
                        sfilter = "Quelle='" & SelectedValue.Replace("'", "''") & "'"
                    Case eComboDatasetTyp.Gewaesser
                        sfilter = "Gewaesser='" & SelectedValue.Replace("'", "''") & "'"
                    ' Sammlung, Herkunft and Datenbankherkunft follow the Beobachter pattern with
                    ' their own GUID column. A selection equal to Guid.Empty yields Nothing
                    ' without a search.
                    Case eComboDatasetTyp.Sammlung
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Sammlung=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.Herkunft
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Herkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.Datenbankherkunft
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Datenbankherkunft=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.Qualitaet
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Qualitaet=" & SelectedValue
                    Case eComboDatasetTyp.Verwendung
                        ' The column for Herausgabe is ID_Herausgabegenauigkeit, which is not
                        ' derived from the list name. Column names in this Select have to match
                        ' the table behind each list, not the enum member.
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Verwendung=" & SelectedValue
                    Case eComboDatasetTyp.Herausgabe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Herausgabegenauigkeit=" & SelectedValue
                    ' ID_URef is the key column shared by many small reference lists, from
                    ' BatBase_Biotope here down to Freigabe. Most of them write the value
                    ' unquoted. DatenAnzahlFields and the Fischkataster_ cases put it in quotes
                    ' instead.
                    Case eComboDatasetTyp.BatBase_Biotope
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Verletzung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Koerperseite
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.AktuellerZustand
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BatBase_Ringfarbe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.LockType
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Atlas
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Atlas=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)

                    ' The FFH cases split by key type. FFHArten and FFHArtengruppen are numeric.
                    ' The three location lists match GUID_Ort and, unlike the four location cases
                    ' above, check against Guid.Empty first.
                    Case eComboDatasetTyp.FFHArten
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.FFHArtengruppen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Gruppe=" & SelectedValue
                    Case eComboDatasetTyp.FFHUGs
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.FFHTGs
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)
                    Case eComboDatasetTyp.FFHUGsUndManagementOrte
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Ort=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)


                    ' These cases compare columns whose names vary. Synchronisation here, and
                    ' UseHerkuenfte, JaNein, ArtDerBeobachtung, LageImFFHGebiet and
                    ' KorrekturElementStatus further down, each compare a column named exactly
                    ' like the list rather than an ID_ column.
                    Case eComboDatasetTyp.OrteDetailFields
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Zusatzinfo=" & SelectedValue
                    Case eComboDatasetTyp.Artengruppe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Gruppe=" & SelectedValue
                    Case eComboDatasetTyp.Kategorie
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Kategorie=" & SelectedValue
                    Case eComboDatasetTyp.Synchronisation
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "Synchronisation=" & SelectedValue

                    Case eComboDatasetTyp.Benutzer_UseHerkuenfte
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "UseHerkuenfte=" & SelectedValue

                    ' JaNein, JaNeinOhneNull, Ja and Nein all filter the JaNein column with the
                    ' numeric value, so a value of 1 gives JaNein=1 for each of them. They differ
                    ' only in the dataset that Dataset returns for each list type.
                    Case eComboDatasetTyp.JaNein
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "JaNein=" & SelectedValue
                    Case eComboDatasetTyp.JaNeinOhneNull
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "JaNein=" & SelectedValue
                    Case eComboDatasetTyp.Ja
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "JaNein=" & SelectedValue
                    Case eComboDatasetTyp.Nein
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "JaNein=" & SelectedValue

                    Case eComboDatasetTyp.ArtDerBeobachtung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ArtDerBeobachtung=" & SelectedValue
                    Case eComboDatasetTyp.FFHLRT
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_LRT=" & SelectedValue

                    Case eComboDatasetTyp.Benutzergruppe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_UserGroup=" & SelectedValue
                    Case eComboDatasetTyp.LageImFFHGebiet
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "LageImFFHGebiet=" & SelectedValue

                    Case eComboDatasetTyp.Hangplatz
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Hangplatz=" & SelectedValue
                    Case eComboDatasetTyp.Lage
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Lage=" & SelectedValue
                    Case eComboDatasetTyp.Landschaftstyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Landschaftstyp=" & SelectedValue
                    Case eComboDatasetTyp.Material
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Material=" & SelectedValue
                    Case eComboDatasetTyp.Revierstatus
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Revierstatus=" & SelectedValue
                    Case eComboDatasetTyp.Schichten
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Schicht=" & SelectedValue
                    Case eComboDatasetTyp.Stadium
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Stadium=" & SelectedValue
                    Case eComboDatasetTyp.Substrat
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Substrat=" & SelectedValue
                    Case eComboDatasetTyp.Substratzustand
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Substratzustand=" & SelectedValue
                    Case eComboDatasetTyp.Wuchsstelle
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Wuchsstelle=" & SelectedValue

                    ' ID_UF_59 checks the value with IsNumber but then writes it as a quoted
                    ' literal, for example ItemValue='3'. The comparison is therefore against a
                    ' text literal, not a number. DatenDetailFieldsUser and DatenAnzahlFields
                    ' below do the same. Unlike in the text cases, quotes are not doubled here.
                    Case eComboDatasetTyp.ID_UF_59
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ItemValue='" & SelectedValue & "'"

                    Case eComboDatasetTyp.Geschlecht
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Geschlecht=" & SelectedValue

                    ' Benutzer uses the checked GUID pattern on GUID_User. A selection equal to
                    ' Guid.Empty returns Nothing.
                    Case eComboDatasetTyp.Benutzer
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_User=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)

                    ' EditZusatzmodule and the later Zusatzmodule case both match ID_AddIn, each
                    ' in the dataset for its own list type.
                    Case eComboDatasetTyp.EditZusatzmodule
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_AddIn=" & SelectedValue

                    Case eComboDatasetTyp.SpezielleArtengruppe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_SpezielleGruppe=" & SelectedValue

                    ' Beutegreifer and Traegerbaeume match ID_Art, like the lists at the top of
                    ' this Select.
                    Case eComboDatasetTyp.Beutegreifer
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue
                    Case eComboDatasetTyp.Traegerbaeume
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Art=" & SelectedValue

                    Case eComboDatasetTyp.Zusatzmodule
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_AddIn=" & SelectedValue

                    Case eComboDatasetTyp.DatenDetailFieldsUser
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "UserItem='" & SelectedValue & "'"

                    Case eComboDatasetTyp.DatenAnzahlFields
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef='" & SelectedValue & "'"

                    ' DatenDetailFieldsGlobal writes its ID_UF value unquoted, while the two Daten
                    ' cases just above quote theirs. Keep that difference in mind when copying one
                    ' of these lines for a new list.
                    Case eComboDatasetTyp.DatenDetailFieldsGlobal
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_UF=" & SelectedValue

                    ' RoteListe, BNatschG and Natura2000 all filter a text column named Status,
                    ' with quotes doubled. Their datasets differ only through the list type passed
                    ' to Dataset.
                    Case eComboDatasetTyp.RoteListe
                        sfilter = "Status='" & SelectedValue.Replace("'", "''") & "'"
                    Case eComboDatasetTyp.BNatschG
                        sfilter = "Status='" & SelectedValue.Replace("'", "''") & "'"
                    Case eComboDatasetTyp.Natura2000
                        sfilter = "Status='" & SelectedValue.Replace("'", "''") & "'"
                    ' GenauigkeitAnzahl, Nachweissicherheit, GenauigkeitDatum and FundTyp share
                    ' the unquoted ID_URef form with the BirdBase_ reference lists below.
                    Case eComboDatasetTyp.GenauigkeitAnzahl
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Nachweissicherheit
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.GenauigkeitDatum
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.FundTyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.BirdBase_BStatus_1
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_BStatus_2
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_BStatus_3
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_BStatus_4
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.Sprache
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Sprache=" & SelectedValue
                    Case eComboDatasetTyp.Personentyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Personentyp=" & SelectedValue

                    Case eComboDatasetTyp.RegionTypen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_RegionTyp=" & SelectedValue
                    ' AdministrativeEinheiten is the other GUID case without a GUID_Equal check.
                    ' Any nonblank value leads to a search on GUID_Region.
                    Case eComboDatasetTyp.AdministrativeEinheiten
                        sfilter = "GUID_Region=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)

                    Case eComboDatasetTyp.BirdBase_BeringerAktivitaet
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_BeringerStatus
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_BeringerMitteilung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_Ringmaterial
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.ArtenTyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_ArtenTyp=" & SelectedValue

                    ' Ringserie uses the checked GUID pattern on GUID_Ringserie, so a selection
                    ' equal to Guid.Empty ends with Nothing.
                    Case eComboDatasetTyp.Ringserie
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Ringserie=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)

                    Case eComboDatasetTyp.BirdBase_ArtSonderkennteichen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_InhaltSonderkennteichen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_Ringverwendung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_Verweistyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_VerifikationRing
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_Fundstatus
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_AliasTyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.BirdBase_Fundursache
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_Fundzustand
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_BeringerAdressierung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.BirdBase_ZentraleAdressierung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    ' Korrekturtypen uses its own ID_Korrekturtyp column, while the BirdBase_ and
                    ' other small lists around it use ID_URef.
                    Case eComboDatasetTyp.Korrekturtypen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Korrekturtyp=" & SelectedValue

                    Case eComboDatasetTyp.BirdBase_Bearbeitungsstatus
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.BirdBase_Ringfarben
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.Anrede
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.MonitoringReferenz
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue

                    Case eComboDatasetTyp.AbdruckPosition
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.Gebiete_Naturraum
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Einzugsgebiet
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Ortsstatus
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Biberrevierdetail
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    ' This block If behaves exactly like the single-line cases: if IsNumber
                    ' rejects the value, the filter stays empty.
                    Case eComboDatasetTyp.GeographischeEinheiten
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then
                            sfilter = "ID_GeographicItem=" & SelectedValue
                        End If

                    ' The Habides cases from here through HabidesTaetigkeit, and Territorium_Wolf
                    ' after them, all use the unquoted ID_URef form.
                    Case eComboDatasetTyp.HabidesAnordnungOderMethode
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.HabidesBeförderungsarten
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.HabidesGrundAusnahmeregelung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.HabidesLaender
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.HabidesRechtsgrundlage
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.HabidesRegionen
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.HabidesTaetigkeit
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.Territorium_Wolf
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.KorrekturElementStatus
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "KorrekturElementStatus=" & SelectedValue

                    ' These Gebiete_ cases use ID_Referenz, like MonitoringReferenz, while the
                    ' earlier Gebiete_ cases use ID_URef or their own ID_ column. DataTable.Select
                    ' raises an exception when a filter names a column the table lacks, so each
                    ' name given here must exist in the table of that list.
                    Case eComboDatasetTyp.Gebiete_Verlustgruende
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Meer
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Pflanzengesellschaft
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Wasserhaushalt
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Lichtverhaeltnisse
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Exposition
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Nutzung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Nutzung_Intensitaet
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Verteilung_der_Art
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue
                    Case eComboDatasetTyp.Gebiete_Beeintraechtigung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_Referenz=" & SelectedValue

                    ' The four Fischkataster_ cases quote the numeric value, for example
                    ' ID_URef='5'. The other ID_URef cases leave it unquoted.
                    Case eComboDatasetTyp.Fischkataster_Anlass
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef='" & SelectedValue & "'"
                    Case eComboDatasetTyp.Fischkataster_Erfassungstyp
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef='" & SelectedValue & "'"
                    Case eComboDatasetTyp.Fischkataster_Stromart
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef='" & SelectedValue & "'"
                    Case eComboDatasetTyp.Fischkataster_ObereFischereibehoerde
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef='" & SelectedValue & "'"

                    Case eComboDatasetTyp.Status_Maßnahme
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.Journal_Gefaehrdung
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Journal_Konflikt
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue
                    Case eComboDatasetTyp.Journal_Massnahme
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    ' Literatur uses the checked GUID pattern on GUID_Literatur.
                    Case eComboDatasetTyp.Literatur
                        If NORNERIO.Standard.Components.clsGlobalFunctions.GUID_Equal(SelectedValue, Guid.Empty.ToString) = False Then sfilter = "GUID_Literatur=" & NORNERIO.Standard.Components.clsGlobalFunctions.FormatGUID(SelectedValue, Application.Database.OLEDBConnection, ",", True)

                    Case eComboDatasetTyp.Motiv
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                    Case eComboDatasetTyp.Freigabe
                        If clsGlobalFunctions.IsNumber(SelectedValue) Then sfilter = "ID_URef=" & SelectedValue

                End Select

            End If

            ' Braces are removed from the whole expression, not just from a GUID literal. A
            ' quoted text value containing { or } is therefore searched for without them. The
            ' check skips the Replace calls, and an empty filter returns Nothing without a search.
            If sfilter.Trim <> "" Then sfilter = sfilter.Replace("{", "").Replace("}", "")
            If sfilter.Trim = "" Then Return Nothing

            ' Only the first table of the chosen dataset is searched. The DataTable expression
            ' engine evaluates the filter, so a syntax error or an unknown column raises an
            ' exception here rather than returning Nothing. Nothing in this property catches that
            ' exception, so it reaches the caller.
            row = _TMPDataset.Tables(0).Select(sfilter)


            ' An empty array means no row matched. The property then returns Nothing, the same
            ' result as a blank or rejected value, so a caller cannot tell these cases apart from
            ' the return value alone.
            If row.Length = 0 Then
                result = Nothing
            Else
                ' When several rows match, only the first element of the array is returned.
                result = row(0)
            End If

            ' The row returned is a row of the table inside _TMPDataset. Changes a caller makes to
            ' it therefore change that table.
            Return result

        End Get

    End Property

#End Region

End Class
