' Puts one placeholder "empty" row at the top of a DataTable that feeds a combo box, so the list
' offers a blank choice; which columns and key it uses depends on the dataset type. Most types use
' key 0 and some use -1. GUID-keyed lists use the empty GUID, and a few text lists use an empty
' string or a fixed status text. Each branch first queries the table for a row with that
' placeholder key and inserts only when none is found, so repeated calls leave a single
' placeholder. The caller's table is changed in place, and types not matched by any case leave it
' untouched.
Imports NORNERIO.Standard.Components
Imports NORNERIO.MultiBaseCS.Tables

Partial Public Class clsComboBoxDatasets


  ''' <summary>Leereinträge in ComboBox-Datensätze einfügen</summary>
  ''' <param name="oDataTable">DataTable, in der der Leereintrag eingefügt werden soll</param>
  ''' <param name="ComboDatasetTyp">ComboDatasetTyp, dessen Leereintrag eingefügt werden soll</param>
  ''' <param name="ID_Kategorie">Für Felder mit unterschiedlichen Leereinträgen: ID_Kategorie</param>
  ''' <param name="EmptyText">eigener Leereintrag-Text</param>
  Private Function AddEmptyRow(ByRef oDataTable As DataTable, ByVal ComboDatasetTyp As eComboDatasetTyp, ByVal ID_Kategorie As Int32, ByVal EmptyText As [String]) As Object
    ' Blank or whitespace-only text falls back to the class field _EmptyItemText; for example "
    ' " trims to "" and is replaced. Any other value is used unchanged by every branch that writes
    ' EmptyText.
    If EmptyText.Trim = "" Then EmptyText = _EmptyItemText

    ' Every case follows the same pattern: look for the placeholder key with DataTable.Select, and
    ' if nothing matches, build a row with NewRow, fill the key, the display text and any optional
    ' columns, then insert it at index 0. Columns written without a Columns.Contains guard must
    ' exist in the table, because assigning an unknown column name through Item raises an
    ' exception.
    Select Case ComboDatasetTyp

      ' These types get no placeholder row; the empty case body returns the table exactly as
      ' passed in.
      Case eComboDatasetTyp.Synchronisation,
           eComboDatasetTyp.EditZusatzmodule, eComboDatasetTyp.Zusatzmodule, eComboDatasetTyp.DatenDetailFieldsUser, eComboDatasetTyp.DatenDetailFieldsGlobal,
           eComboDatasetTyp.ArtengruppenSuche, eComboDatasetTyp.DatenAnzahlFields, eComboDatasetTyp.Benutzer_UseHerkuenfte
        ' keine Leereinträge
      Case eComboDatasetTyp.Benutzergruppe
        With oDataTable
          ' The Select filter stops a second placeholder from appearing: if a row with
          ' ID_UserGroup 0 is already present, the branch does nothing.
          If .Select("ID_UserGroup=0").Length = 0 Then
            ' NewRow gives a detached row with the table's schema; it joins the table only at
            ' InsertAt, and columns not set here keep their column defaults.
            Dim n As DataRow = .NewRow
            With n
              .Item("UserGroup") = EmptyText
              .Item("ID_UserGroup") = 0
              ' STDTableRow is written without a guard here, so a Benutzergruppe table must have
              ' that column, unlike the later branches that check Columns.Contains first.
              .Item("STDTableRow") = 1
            End With
            ' Inserting at position 0 puts the placeholder ahead of all loaded rows in the row
            ' collection; for example rows keyed 3 and 5 become 0, 3, 5.
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.JaNein
        With oDataTable
          ' JaNein uses -1 as its placeholder key, so a loaded row with JaNein 0 does not block
          ' the insert.
          If .Select("JaNein=-1").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("JaNeinText") = EmptyText
              .Item("JaNein") = -1
              .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.JaNeinOhneNull
        With oDataTable
          ' JaNeinOhneNull uses 0 as the key instead; a table holding only 1 and -1 gets a new 0
          ' row, while one that already holds 0 is left as is.
          If .Select("JaNein=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("JaNeinText") = EmptyText
              .Item("JaNein") = 0
              .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      ' Ja writes the same columns and the same -1 key as the JaNein branch.
      Case eComboDatasetTyp.Ja
        With oDataTable
          If .Select("JaNein=-1").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("JaNeinText") = EmptyText
              .Item("JaNein") = -1
              .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      ' Nein also writes the same columns and -1 key as JaNein.
      Case eComboDatasetTyp.Nein
        With oDataTable
          If .Select("JaNein=-1").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("JaNeinText") = EmptyText
              .Item("JaNein") = -1
              .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.ArtDerBeobachtung
        With oDataTable
          ' ArtDerBeobachtung takes -1 as its key and puts the text in ArtDerBeobachtungText.
          If .Select("ArtDerBeobachtung=-1").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("ArtDerBeobachtungText") = EmptyText
              .Item("ArtDerBeobachtung") = -1
              .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.LageImFFHGebiet
        With oDataTable
          ' LageImFFHGebiet takes 0 as its key, with the text in LageImFFHGebietText.
          If .Select("LageImFFHGebiet=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("LageImFFHGebietText") = EmptyText
              .Item("LageImFFHGebiet") = 0
              .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With

      ' FFH-Arten/-Gruppen
      Case eComboDatasetTyp.FFHArten, eComboDatasetTyp.Traegerbaeume, eComboDatasetTyp.Beutegreifer,
           eComboDatasetTyp.Fledermaeuse, eComboDatasetTyp.Saeugetiere,
           eComboDatasetTyp.Pflanzen, eComboDatasetTyp.Pilze,
           eComboDatasetTyp.Amphibien_Reptilien, eComboDatasetTyp.Fische, eComboDatasetTyp.Wirbellose,
           eComboDatasetTyp.Voegel
        With oDataTable
          ' For these species lists the key is ID_Art 0 and the text goes into Art_User_Display.
          ' Flag_Visible is set unguarded, so the column must exist; STDTableRow is written only
          ' when present.
          If .Select("ID_Art=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("ID_Art") = 0
              .Item("Art_User_Display") = EmptyText
              .Item("Flag_Visible") = True
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.FFHArtengruppen
        With oDataTable
          ' The group list keys on ID_Gruppe 0 and treats both Flag_Visible and STDTableRow as
          ' optional columns.
          If .Select("ID_Gruppe=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("ID_Gruppe") = 0
              .Item("Gruppe") = EmptyText
              If oDataTable.Columns.Contains("Flag_Visible") Then .Item("Flag_Visible") = True
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.ArtenSpezielleArtengruppe
        With oDataTable
          ' This branch builds exactly the same placeholder row as the species lists above.
          If .Select("ID_Art=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("ID_Art") = 0
              .Item("Art_User_Display") = EmptyText
              .Item("Flag_Visible") = True
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.RoteListe
        'status text weil man einen text sehen muss - null geht nicht

        'Natura ist eine sortierte liste - und es wird als status null angezeigt
        'ausser es wird die statustext hergenommen
        With oDataTable
          ' The placeholder is found by its StatusText rather than by a key. The row always
          ' carries the fixed text "ohne Schutzstatus", and Status holds the four-character string
          ' "NULL", so EmptyText is not used in this branch.
          If .Select("StatusText='ohne Schutzstatus'").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Status") = "NULL"
              .Item("StatusText") = "ohne Schutzstatus"
              ' ID_Bundesland is assigned unguarded, so a RoteListe table needs that column.
              .Item("ID_Bundesland") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Natura2000, eComboDatasetTyp.BNatschG
        'status text weil man einen text sehen muss - null geht nicht
        With oDataTable
          ' Natura2000 and BNatschG get the same row as RoteListe minus ID_Bundesland, so their
          ' tables need not have that column.
          If .Select("StatusText='ohne Schutzstatus'").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Status") = "NULL"
              .Item("StatusText") = "ohne Schutzstatus"
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Beobachter, eComboDatasetTyp.BirdBase_Beringer, eComboDatasetTyp.BirdBase_BeringerUndFinder, eComboDatasetTyp.BirdBase_BeringerGruppen,
           eComboDatasetTyp.BatBase_Beringer, eComboDatasetTyp.BatBase_BeringerUndFinder
        ' Leeren Eintrag mit leerer GUID_Beobachter einschliessen
        With oDataTable
          ' The filter formats Guid.Empty with FormatGUID_DataTable for the current DBMS, while
          ' the stored value comes from FormatGUID_Std. Finding an existing placeholder therefore
          ' depends on both helpers producing text that this filter compares as equal.
          If .Select("GUID_Beobachter='" & clsGlobalFunctions.FormatGUID_DataTable(Guid.Empty.ToString, Application.Database.DBMS) & "'").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("GUID_Beobachter") = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
              ' The same EmptyText goes into both Beobachter and BeobachterBirdBase. The row also
              ' gets Flag_Visible True, Flag_Deleted False and ID_Personentyp 0, and all of these
              ' columns are required.
              .Item("Beobachter") = EmptyText
              .Item("Flag_Visible") = True
              .Item("Flag_Deleted") = False
              .Item("ID_Personentyp") = 0
              .Item("BeobachterBirdBase") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.BirdBase_Zentralen
        ' Leeren Eintrag mit leerer GUID_Beobachter einschliessen
        With oDataTable
          ' Zentralen builds the same row as the observer branch, except that the second text
          ' column is Zentrale instead of BeobachterBirdBase.
          If .Select("GUID_Beobachter='" & clsGlobalFunctions.FormatGUID_DataTable(Guid.Empty.ToString, Application.Database.DBMS) & "'").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("GUID_Beobachter") = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
              .Item("Beobachter") = EmptyText
              .Item("Flag_Visible") = True
              .Item("Flag_Deleted") = False
              .Item("ID_Personentyp") = 0
              .Item("Zentrale") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Gebiete_Landschaftstyp, eComboDatasetTyp.Gebiete_Gewaessertyp, eComboDatasetTyp.Gebiete_KastenTyp, eComboDatasetTyp.Toleranz, eComboDatasetTyp.TimeLineTypen,
           eComboDatasetTyp.Reproduktion, eComboDatasetTyp.Nachweistyp, eComboDatasetTyp.Alter, eComboDatasetTyp.Besatz, eComboDatasetTyp.Deckungsgrad, eComboDatasetTyp.Einheit, eComboDatasetTyp.Habitat,
           eComboDatasetTyp.BiotoptypenListen, eComboDatasetTyp.Quartiertyp, eComboDatasetTyp.Verhalten, eComboDatasetTyp.Koerperseite, eComboDatasetTyp.Verletzung,
           eComboDatasetTyp.AktuellerZustand, eComboDatasetTyp.BatBase_Ringfarbe,
           eComboDatasetTyp.Ortstypen, eComboDatasetTyp.Qualitaet, eComboDatasetTyp.Verwendung, eComboDatasetTyp.Herausgabe,
           eComboDatasetTyp.BatBase_Biotope,
           eComboDatasetTyp.LockType, eComboDatasetTyp.OrteDetailFields,
           eComboDatasetTyp.Artengruppe, eComboDatasetTyp.Kategorie, eComboDatasetTyp.Revierstatus, eComboDatasetTyp.Material,
           eComboDatasetTyp.Substratzustand, eComboDatasetTyp.Substrat, eComboDatasetTyp.Stadium, eComboDatasetTyp.Wuchsstelle,
           eComboDatasetTyp.Schichten, eComboDatasetTyp.Landschaftstyp, eComboDatasetTyp.Lage, eComboDatasetTyp.Hangplatz,
           eComboDatasetTyp.SpezielleArtengruppe, eComboDatasetTyp.GenauigkeitAnzahl, eComboDatasetTyp.Nachweissicherheit, eComboDatasetTyp.GenauigkeitDatum, eComboDatasetTyp.FundTyp,
           eComboDatasetTyp.BirdBase_BStatus_1, eComboDatasetTyp.BirdBase_BStatus_2, eComboDatasetTyp.BirdBase_BStatus_3,
           eComboDatasetTyp.BirdBase_BStatus_4, eComboDatasetTyp.Sprache,
           eComboDatasetTyp.BirdBase_BeringerStatus, eComboDatasetTyp.BirdBase_BeringerAktivitaet, eComboDatasetTyp.BirdBase_BeringerMitteilung,
           eComboDatasetTyp.BirdBase_Ringmaterial, eComboDatasetTyp.ArtenTyp, eComboDatasetTyp.BirdBase_ArtSonderkennteichen,
           eComboDatasetTyp.BirdBase_InhaltSonderkennteichen, eComboDatasetTyp.BirdBase_Ringverwendung, eComboDatasetTyp.BirdBase_Verweistyp,
           eComboDatasetTyp.BirdBase_VerifikationRing, eComboDatasetTyp.BirdBase_Fundstatus, eComboDatasetTyp.BirdBase_AliasTyp,
           eComboDatasetTyp.BirdBase_Fundursache, eComboDatasetTyp.BirdBase_Fundzustand, eComboDatasetTyp.BirdBase_BeringerAdressierung,
           eComboDatasetTyp.BirdBase_Bearbeitungsstatus, eComboDatasetTyp.BirdBase_Ringfarben, eComboDatasetTyp.Anrede, eComboDatasetTyp.MonitoringReferenz,
           eComboDatasetTyp.AbdruckPosition, eComboDatasetTyp.Gebiete_Naturraum, eComboDatasetTyp.Gebiete_Einzugsgebiet, eComboDatasetTyp.Gebiete_Ortsstatus,
           eComboDatasetTyp.Gebiete_Biberrevierdetail, eComboDatasetTyp.BirdBase_ZentraleAdressierung, eComboDatasetTyp.GeographischeEinheiten,
           eComboDatasetTyp.HabidesLaender, eComboDatasetTyp.HabidesRegionen, eComboDatasetTyp.HabidesGrundAusnahmeregelung, eComboDatasetTyp.HabidesRechtsgrundlage,
           eComboDatasetTyp.HabidesBeförderungsarten, eComboDatasetTyp.HabidesAnordnungOderMethode, eComboDatasetTyp.HabidesTaetigkeit, eComboDatasetTyp.Territorium_Wolf,
           eComboDatasetTyp.Gebiete_Pflanzengesellschaft, eComboDatasetTyp.Gebiete_Wasserhaushalt, eComboDatasetTyp.Gebiete_Lichtverhaeltnisse, eComboDatasetTyp.Gebiete_Exposition,
           eComboDatasetTyp.Gebiete_Nutzung_Intensitaet, eComboDatasetTyp.Gebiete_Nutzung, eComboDatasetTyp.Gebiete_Beeintraechtigung, eComboDatasetTyp.Fischkataster_Stromart,
           eComboDatasetTyp.Fischkataster_Anlass, eComboDatasetTyp.Fischkataster_Erfassungstyp, eComboDatasetTyp.Fischkataster_ObereFischereibehoerde, eComboDatasetTyp.Gebiete_Verteilung_der_Art,
           eComboDatasetTyp.Status_Maßnahme,
           eComboDatasetTyp.Journal_Gefaehrdung, eComboDatasetTyp.Journal_Konflikt, eComboDatasetTyp.Journal_Massnahme, eComboDatasetTyp.FFHLRT, eComboDatasetTyp.Gebiete_Verlustgruende, eComboDatasetTyp.Gebiete_Meer,
           eComboDatasetTyp.Motiv,
           eComboDatasetTyp.Freigabe, eComboDatasetTyp.CheckGroups

        With oDataTable
          ' Key and display column names come from ValueMember and DisplayMember for the type. For
          ' a value member named K the filter reads "K=0", so any type added to this list needs
          ' those helpers to return columns of this table with an integer-comparable key.
          If .Select(ValueMember(ComboDatasetTyp) & "=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item(ValueMember(ComboDatasetTyp)) = 0
              .Item(DisplayMember(ComboDatasetTyp)) = EmptyText
              ' Optional columns are filled only when the table has them: Flag_Visible True,
              ' STDTableRow 1 and ID_Sort 0.
              If oDataTable.Columns.Contains("Flag_Visible") Then .Item("Flag_Visible") = True
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.BatBase_Beringungsorte, eComboDatasetTyp.Orte, eComboDatasetTyp.Sammlung, eComboDatasetTyp.Herkunft, eComboDatasetTyp.Atlas, eComboDatasetTyp.FFHUGs, eComboDatasetTyp.FFHTGs, eComboDatasetTyp.Benutzer, eComboDatasetTyp.Datenbankherkunft, eComboDatasetTyp.BirdBase_Beringungsorte, eComboDatasetTyp.BirdBase_Referenzorte, eComboDatasetTyp.AdministrativeEinheiten, eComboDatasetTyp.Ringserie, eComboDatasetTyp.FFHUGsUndManagementOrte
        With oDataTable
          ' In this GUID-keyed version of the generic branch, the filter compares the value member
          ' to the quoted, DBMS-formatted empty GUID. For a value member K it takes the form
          ' "K='<formatted empty GUID>'".
          If .Select(ValueMember(ComboDatasetTyp) & "='" & clsGlobalFunctions.FormatGUID_DataTable(Guid.Empty.ToString, Application.Database.DBMS) & "'").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              ' The stored key uses FormatGUID_Std, the same helper the observer branches use for
              ' their placeholder.
              .Item(ValueMember(ComboDatasetTyp)) = clsGlobalFunctions.FormatGUID_Std(Guid.Empty.ToString)
              .Item(DisplayMember(ComboDatasetTyp)) = EmptyText
              If oDataTable.Columns.Contains("Flag_Visible") Then .Item("Flag_Visible") = True
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.ID_UF_59
        With oDataTable
          ' ID_UF_59 is handled exactly like the generic integer branch: key 0 through
          ' ValueMember, text through DisplayMember, and the same optional columns.
          If .Select(ValueMember(ComboDatasetTyp) & "=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item(ValueMember(ComboDatasetTyp)) = 0
              .Item(DisplayMember(ComboDatasetTyp)) = EmptyText
              If oDataTable.Columns.Contains("Flag_Visible") Then .Item("Flag_Visible") = True
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With

      'Biotop
      Case eComboDatasetTyp.Biotop
        With oDataTable
          ' Biotop keys on an empty string in Biotop and shows the text in the separate BiotopText
          ' column.
          If .Select("Biotop=''").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Biotop") = ""
              .Item("BiotopText") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Region
        With oDataTable
          ' Region uses a single column for both the lookup and the written text, and STDTableRow
          ' is the only optional column.
          If .Select("Region=''").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Region") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Formular_ID
        With oDataTable
          ' Formular_ID follows the Region pattern, with FormularID as the single lookup and text
          ' column.
          If .Select("FormularID=''").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("FormularID") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Quelle
        With oDataTable
          ' Quelle follows the Region pattern with its single Quelle column.
          If .Select("Quelle=''").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Quelle") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Gewaesser
        With oDataTable
          ' Gewaesser follows the Region pattern with its single Gewaesser column.
          If .Select("Gewaesser=''").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Gewaesser") = EmptyText
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Bundesland
        ' Bundesland
        With oDataTable
          ' Bundesland keys on ID_Bundesland 0 and puts the text in Bundesland.
          If .Select("ID_Bundesland=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Bundesland") = EmptyText
              .Item("ID_Bundesland") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.UnklareMeldung
        ' UnklareMeldung
        With oDataTable
          ' UnklareMeldung keys on ID_UnklareMeldung 0; ID_Sort 0 is written when the column
          ' exists.
          If .Select("ID_UnklareMeldung=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("UnklareMeldung") = EmptyText
              .Item("ID_UnklareMeldung") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.Geschlecht
        With oDataTable
          ' Geschlecht keys on ID_Geschlecht 0. For example, a table with IDs 1 and 2 ends up as
          ' 0, 1, 2, and a second call finds the 0 row and adds nothing.
          If .Select("ID_Geschlecht=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Geschlecht") = EmptyText
              .Item("ID_Geschlecht") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
      Case eComboDatasetTyp.KorrekturElementStatus
        With oDataTable
          ' KorrekturElementStatus uses -1 as its key, like JaNein, so a loaded status of 0 stays
          ' a normal entry.
          If .Select("KorrekturElementStatus=-1").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("KorrekturElementStatusText") = EmptyText
              .Item("KorrekturElementStatus") = -1
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With

      Case eComboDatasetTyp.Korrekturtypen
        ' Korrekturtypen
        With oDataTable
          ' Korrekturtypen keys on ID_Korrekturtyp 0, with optional STDTableRow and ID_Sort.
          If .Select("ID_Korrekturtyp=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Korrekturtyp") = EmptyText
              .Item("ID_Korrekturtyp") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With

      Case eComboDatasetTyp.Personentyp
        ' Personentyp
        With oDataTable
          ' Personentyp keys on ID_Personentyp 0, the same value the observer branches store in
          ' their ID_Personentyp column.
          If .Select("ID_Personentyp=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("Personentyp") = EmptyText
              .Item("ID_Personentyp") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With

      Case eComboDatasetTyp.RegionTypen
        ' RegionTypen
        With oDataTable
          ' RegionTypen keys on ID_RegionTyp 0, with optional STDTableRow and ID_Sort.
          If .Select("ID_RegionTyp=0").Length = 0 Then
            Dim n As DataRow = .NewRow
            With n
              .Item("RegionTyp") = EmptyText
              .Item("ID_RegionTyp") = 0
              If oDataTable.Columns.Contains("STDTableRow") Then .Item("STDTableRow") = 1
              If oDataTable.Columns.Contains("ID_Sort") Then .Item("ID_Sort") = 0
            End With
            .Rows.InsertAt(n, 0)
          End If
        End With
    End Select

    ' The result is always True, whether a row was inserted, already existed, or the type matched
    ' no case, so callers cannot use it to tell these outcomes apart.
    Return True

  End Function

End Class
