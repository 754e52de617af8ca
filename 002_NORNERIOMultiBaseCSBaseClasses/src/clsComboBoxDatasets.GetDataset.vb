' Turns one eComboDatasetTyp value into the DataSet a combo box is filled from, in three stages
' that run in a fixed order. The first Select either writes an SQL statement into SQL or builds a
' table directly into _TMPDataset and leaves SQL empty. For the statement it picks the dialect
' from Application.Database.DBMS and, for the species lists, the columns from the search and
' display options. A non-empty statement is then rewritten for Access, Oracle and PostgreSQL,
' passed through ReplaceFieldAlias and loaded with GetDataSet, with one retry. Two further Selects
' then rewrite display columns of the first table in place. The fields _GUID_Parent, _ID_Parent,
' _IncludeDisabled and _EmptyItemText are read here but never set, so a caller must set them
' before asking for the types that use them.
Imports System.Collections.Generic
Imports System.Text
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.Components

Partial Public Class clsComboBoxDatasets
#Region "Methoden"
    ''' <summary>
    ''' Builds the DataSet behind one combo box type, either from an SQL statement chosen for the
    ''' current DBMS or from tables built in memory. It then adjusts display texts for some types.
    ''' The result is also kept in _TMPDataset, and every returned table carries STDTableRow = 1 on
    ''' each row.
    ''' </summary>
    Private Function GetDataset(ComboDatasetTyp As eComboDatasetTyp) As DataSet
        ' SQL keeps this start value in every branch that builds its table in memory. The Trim
        ' test after the big Select relies on that to decide whether a query is sent at all.
        Dim SQL As String = ""
        ' One DataRow variable serves every For Each loop of the post-processing, so a loop never
        ' leaves a value that a later loop depends on.
        Dim r As DataRow = Nothing
        ' One builder is shared by the statement branches and by the Gebiete_ListView and
        ' Beobachter loops after loading. Branches that append without clearing rely on it still
        ' being new, because only one Case of the Select runs per call.
        Dim sb As New StringBuilder
        ' Stays empty unless _IncludeDisabled is False, so appending it to a WHERE clause adds
        ' nothing when disabled places are wanted.
        Dim sWhere As String = ""
        ' Holds different things at different stages: the FFH species ID list, the Synonyme and
        ' Nummer pieces, the region type text, the observer display text and each valid name.
        Dim tmpVal As String = ""

        ' These three types are folded into their parent type before anything else runs. From here
        ' on they build the same query and get the same post-processing as Voegel, Saeugetiere and
        ' Pflanzen, because the Select at the end also sees the rewritten value.
        If ComboDatasetTyp = eComboDatasetTyp.Beutegreifer Then ComboDatasetTyp = eComboDatasetTyp.Voegel
        If ComboDatasetTyp = eComboDatasetTyp.Fledermaeuse Then ComboDatasetTyp = eComboDatasetTyp.Saeugetiere
        If ComboDatasetTyp = eComboDatasetTyp.Traegerbaeume Then ComboDatasetTyp = eComboDatasetTyp.Pflanzen

        ' Each Case here does exactly one of two things. It assigns SQL or it assigns a new
        ' _TMPDataset, and no Case does both. That split is what the later SQL.Trim test and the
        ' Nothing check depend on.
        Select Case ComboDatasetTyp
            ' All eight species types, and the three folded into them above, share one statement
            ' builder. They differ only in the ID_Kategorie filter, the FFH assessment count and
            ' the always-present BfN_Code.
            Case eComboDatasetTyp.Amphibien_Reptilien,
                 eComboDatasetTyp.Pflanzen,
                 eComboDatasetTyp.Pilze,
                 eComboDatasetTyp.Fische,
                 eComboDatasetTyp.Wirbellose,
                 eComboDatasetTyp.Saeugetiere,
                 eComboDatasetTyp.Voegel,
                 eComboDatasetTyp.FFHArten
                sb.Clear()
                ' These fixed columns are present for every option setting. Each fragment, like
                ' every optional one below, ends with ", " so fragments can be appended in any
                ' combination.
                sb.Append("SELECT tblArten.ID_Art AS ID_Art, tblArten.ID_Gruppe AS ID_Gruppe, ")
                sb.Append("tblArten.ID_Parent AS ID_Parent, tblArten.Flag_Visible AS Flag_Visible, tblArten.Art_User AS Art_User, ")
                sb.Append("tblArten.ID_ArtenTyp AS ID_ArtenTyp, tblArten.ID_TaxaStatus AS ID_TaxaStatus, '' AS Art_User_Display, tblArten.Art_Kuerzel_BirdBase AS Art_Kuerzel_BirdBase, ")
                ' Each name column is selected only when a search option or the current
                ' ArtDisplayModus needs it, always together with its *_Valid partner from the
                ' synonym join. Adding a name column here means adding the matching pair check at
                ' the end as well.
                If Application.Optionen.SearchFieldsArten.UseArtDeutsch = True Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_Deutsch Then sb.Append("tblArten.Art_Deutsch AS Art_Deutsch, tabSynonyme.Art_Deutsch AS Art_Deutsch_Valid, ")
                ' Together with the Art_Deutsch test above, this guarantees at least one name pair
                ' in every display mode. If the mode is Art_Deutsch the German pair is selected,
                ' and if it is any other mode this scientific pair is. Example: mode Art_BirdBase
                ' with no search options set selects the Art_Wissenschaftlich pair here and the
                ' Art_BirdBase pair further down.
                If Application.Optionen.SearchFieldsArten.UseArtWissenschaftlich = True Or Application.Optionen.Options.ArtDisplayModus <> eArtDisplayModus.Art_Deutsch Or Application.Optionen.SearchFieldsArten.UseKuerzelGattungArt = True Then sb.Append("tblArten.Art_Wissenschaftlich AS Art_Wissenschaftlich, tabSynonyme.Art_Wissenschaftlich AS Art_Wissenschaftlich_Valid, ")
                ' Both subgenus display modes also differ from Art_Deutsch, so whenever this pair
                ' is selected for display the scientific pair is selected as well.
                If Application.Optionen.SearchFieldsArten.UseArtSubgenus = True Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_Subgenus Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_Subgenus_Autor Then sb.Append("tblArten.Art_Subgenus AS Art_Subgenus, tabSynonyme.Art_Subgenus AS Art_Subgenus_Valid, ")
                ' The author pair is selected for the two display modes that show an author. It is
                ' added independently of the name pairs, so the author columns can appear without
                ' the subgenus columns.
                If Application.Optionen.SearchFieldsArten.UseAutor = True Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_Wissenschaftlich_Autor Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_Subgenus_Autor Then sb.Append("tblArten.Autor AS Autor, tabSynonyme.Autor AS Autor_Valid, ")
                If Application.Optionen.SearchFieldsArten.UseArtBirdBase = True Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_BirdBase Then sb.Append("tblArten.Art_BirdBase AS Art_BirdBase, tabSynonyme.Art_BirdBase AS Art_BirdBase_Valid, ")
                If Application.Optionen.SearchFieldsArten.UseArtGerman = True Or Application.Optionen.Options.ArtDisplayModus = eArtDisplayModus.Art_German Then sb.Append("tblArten.Art_German AS Art_German, tabSynonyme.Art_German AS Art_German_Valid, ")
                ' Unlike the name columns, the short code comes without a *_Valid partner from the
                ' synonym join.
                If Application.Optionen.SearchFieldsArten.UseArtKuerzel = True Then sb.Append("tblArten.Art_Kuerzel AS Art_Kuerzel, ")
                If Application.Optionen.SearchFieldsArten.UseArtKuerzelBatBase = True Then sb.Append("tblArtKuerzelBatBase.Wert_String AS Art_Kuerzel_BatBase, ")
                ' FFHArten always gets BfN_Code, whatever the search options say.
                If Application.Optionen.SearchFieldsArten.UseBfN_Code = True Or ComboDatasetTyp = eComboDatasetTyp.FFHArten Then sb.Append("tblArten.BfN_Code AS BfN_Code, ")
                ' The EU code, EU name, Euring and the system codes below are single columns from
                ' tblArten. They are selected only by their search option and never by the display
                ' mode.
                If Application.Optionen.SearchFieldsArten.UseCode_EU = True Then sb.Append("tblArten.Code_EU AS Code_EU, ")
                If Application.Optionen.SearchFieldsArten.UseEUNomen = True Then sb.Append("tblArten.EUNomen AS EUNomen, ")
                If Application.Optionen.SearchFieldsArten.UseEuring = True Then sb.Append("tblArten.Euring AS Euring, ")
                ' The empty columns (Art_User_Display here, Art_Kuerzel_GattungArt) only reserve a
                ' column in the result and are not filled by this query.
                If Application.Optionen.SearchFieldsArten.UseKuerzelGattungArt = True Then sb.Append("'' AS Art_Kuerzel_GattungArt, ")
                ' Synonyme is read from tblArtenMemos. That table is joined further down under the
                ' same option, so switching one without the other would leave the alias undefined.
                If Application.Optionen.SearchFieldsArten.UseSynonyme = True Then sb.Append("tblArtenMemos.Synonyme AS Synonyme, ")
                If Application.Optionen.SearchFieldsArten.UseSysCode = True Then sb.Append("tblArten.SysCode AS SysCode, ")
                If Application.Optionen.SearchFieldsArten.UseSystemCode = True Then sb.Append("tblArten.SystemCode AS SystemCode, ")
                If Application.Optionen.SearchFieldsArten.UseWWSysCode = True Then sb.Append("tblArten.wwSysCode AS wwSysCode, ")
                ' Always adds the 17 columns BL20001 to BL20017, the same numbering used by the RL
                ' columns of the RoteListe query.
                For i As Integer = 20001 To 20017
                    ' Example: i = 20001 appends "tblArten.BL20001 AS BL20001, ". The trailing ",
                    ' " fits the closing STDTableRow column.
                    sb.Append("tblArten.BL" & i.ToString & " AS BL" & i.ToString & ", ")
                Next
                ' Only FFHArten carries the assessment count. HasBewertungen is derived from it
                ' after loading.
                If ComboDatasetTyp = eComboDatasetTyp.FFHArten Then
                    ' The subquery is correlated on tblArten.ID_Art and counts the species'
                    ' assessments whose KBS row has ID_Projekt=1. Its alias Anzahl_Bewertungen is
                    ' the name the FFHArten post-processing reads.
                    sb.Append("(SELECT COUNT(*) FROM tblFFHBewertung INNER JOIN tblFFHKBS ON tblFFHBewertung.ID_KBS=tblFFHKBS.ID_KBS WHERE tblFFHBewertung.ID_Art=tblArten.ID_Art AND tblFFHKBS.ID_Projekt=1) AS Anzahl_Bewertungen, ")
                End If
                ' This constant column closes the select list. Every optional column above can
                ' therefore end with ", " and no trailing comma is left before FROM, whichever
                ' options are switched on.
                sb.Append("1 AS STDTableRow ")
                ' The main table keeps its own name without an alias, so every tblArten. prefix
                ' above refers to the listed species, while tabSynonyme names the second copy
                ' joined next.
                sb.Append("FROM tblArten ")
                ' Self-join that fills the *_Valid columns only for rows with ID_TaxaStatus=2,
                ' from the row named by ID_Parent. For every other row the *_Valid columns are
                ' NULL, and the block at the end leaves their names unchanged.
                sb.Append("LEFT OUTER JOIN tblArten tabSynonyme ON tblArten.ID_Parent=tabSynonyme.ID_Art AND tblArten.ID_TaxaStatus=2 ")
                ' The BatBase code comes from tblArtenDetails through its own alias. The join is
                ' added only when the option also selects its column above, so the select list and
                ' the joins stay in step.
                If Application.Optionen.SearchFieldsArten.UseArtKuerzelBatBase = True Then sb.Append("LEFT OUTER JOIN tblArtenDetails tblArtKuerzelBatBase ON tblArten.ID_Art=tblArtKuerzelBatBase.ID_Art AND ID_Referenz=64 ")
                ' As a left join, it keeps species without a memo row, and their Synonyme is NULL.
                If Application.Optionen.SearchFieldsArten.UseSynonyme = True Then sb.Append("LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art=tblArtenMemos.ID_Art ")
                ' Species listed in tblDeletedArten with Flag_Deleted=0 are left out. The
                ' BNatschG, Natura2000 and RoteListe queries repeat this same filter.
                sb.Append("WHERE NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) ")
                ' Each species type maps to one fixed ID_Kategorie. FFHArten instead limits the
                ' list to species that have a visible row in tblFFHKBS.
                Select Case ComboDatasetTyp
                    ' Exactly one of these conditions is appended, because the Select only sees
                    ' the eight species types that reach this branch.
                    Case eComboDatasetTyp.Amphibien_Reptilien
                        sb.Append("AND tblArten.ID_Kategorie=1 ")
                    Case eComboDatasetTyp.Fische
                        sb.Append("AND tblArten.ID_Kategorie=2 ")
                    Case eComboDatasetTyp.Saeugetiere
                        sb.Append("AND tblArten.ID_Kategorie=3 ")
                    Case eComboDatasetTyp.Voegel
                        sb.Append("AND tblArten.ID_Kategorie=4 ")
                    Case eComboDatasetTyp.Wirbellose
                        sb.Append("AND tblArten.ID_Kategorie=5 ")
                    Case eComboDatasetTyp.Pflanzen
                        sb.Append("AND tblArten.ID_Kategorie=6 ")
                    Case eComboDatasetTyp.Pilze
                        sb.Append("AND tblArten.ID_Kategorie=7 ")
                    ' FFHArten has no category filter, so it can mix species from every category
                    ' as long as they have a visible tblFFHKBS row.
                    Case eComboDatasetTyp.FFHArten
                        sb.Append("AND tblArten.ID_Art IN (SELECT DISTINCT ID_Art FROM tblFFHKBS WHERE Flag_Visible=1) ")
                End Select
                ' The string is taken from the builder first, and ReplaceAsStatements then
                ' receives the string rather than the builder.
                SQL = sb.ToString
                ' Called once on the finished statement, so it covers the optional columns and
                ' joins added above as well.
                NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Application.Database.OLEDBConnection)
            ' No WHERE clause, so deleted groups are returned too and carry their Flag_Deleted
            ' value.
            Case eComboDatasetTyp.Artengruppe
                SQL = "SELECT tblArtengruppen.ID_Gruppe AS ID_Gruppe, Gruppe AS Gruppe, Gruppe_wiss As Gruppe_wiss, ID_Kategorie AS ID_Kategorie, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblArtengruppen"
            Case eComboDatasetTyp.ArtengruppenSuche
                ' The two halves fill ID_Gruppe and ID_SpezielleGruppe crosswise, with 0 in the
                ' unused column. Typ tells the row kinds apart. UNION also removes rows that are
                ' identical in every column.
                SQL = "SELECT tblArtengruppen.ID_Kategorie AS ID_Kategorie, tblKategorie.Kategorie AS Kategorie, " &
                      "ID_Gruppe AS ID_Gruppe, 0 AS ID_SpezielleGruppe,tblArtengruppen.Gruppe AS Gruppe,'Artengruppe' AS Typ, 1 AS STDTableRow " &
                      "FROM tblArtengruppen " &
                      "INNER JOIN tblKategorie ON tblArtengruppen.ID_Kategorie = tblKategorie.ID_Kategorie " &
                      "UNION " &
                      "SELECT tblSpezielleArtengruppen.ID_Kategorie AS ID_Kategorie, tblKategorie.Kategorie AS Kategorie, " &
                      "0 AS ID_Gruppe, ID_SpezielleGruppe AS ID_SpezielleGruppe,tblSpezielleArtengruppen.Artengruppe AS Gruppe,'Spezielle Artengruppe' AS Typ, 1 AS STDTableRow " &
                      "FROM tblSpezielleArtengruppen " &
                      "LEFT OUTER JOIN tblKategorie ON tblSpezielleArtengruppen.ID_Kategorie = tblKategorie.ID_Kategorie"

            Case eComboDatasetTyp.FFHArtengruppen
                ' The returned text is placed unchanged inside both IN (...) lists below, so it
                ' must be a ready-made comma-separated ID list.
                tmpVal = Application.NetObjects.Functions.GetFFHIDsArtInSQL(Application)
                ' Negating the special group ID keeps both kinds apart in one ID_Gruppe column.
                ' Example: special group 5 is returned as -5, so it cannot be confused with
                ' regular group 5.
                SQL = "SELECT tblArtengruppen.ID_Gruppe AS ID_Gruppe, tblArtengruppen.Gruppe AS Gruppe, 1 AS STDTableRow " & _
                      "FROM tblArtengruppen " & _
                      "WHERE ID_Gruppe IN (SELECT DISTINCT ID_Gruppe FROM tblArten WHERE ID_Art IN (" & tmpVal & ")) " & _
                      "UNION " & _
                      "SELECT tblSpezielleArtengruppen.ID_SpezielleGruppe * -1 AS ID_Gruppe," & _
                      "tblSpezielleArtengruppen.Artengruppe AS Gruppe, 1 AS STDTableRow " & _
                      "FROM tblSpezielleArtengruppen " & _
                      "WHERE ID_SpezielleGruppe IN (SELECT DISTINCT ID_SpezielleGruppe FROM tblArtengruppenMapping WHERE ID_Art IN (" & tmpVal & "))"
            ' Like Artengruppe, it has no WHERE clause, and deleted categories come back with
            ' their Flag_Deleted value.
            Case eComboDatasetTyp.Kategorie
                SQL = "SELECT tblKategorie.ID_Kategorie AS ID_Kategorie, Kategorie AS Kategorie, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblKategorie"
            Case eComboDatasetTyp.SpezielleArtengruppe
                ' Special groups are returned with Flag_Visible and ID_Kategorie and are not
                ' filtered here.
                SQL = "SELECT tblSpezielleArtengruppen.ID_SpezielleGruppe AS ID_SpezielleGruppe, Artengruppe AS Artengruppe, ID_Kategorie AS ID_Kategorie, Flag_Visible As Flag_Visible, 1 AS STDTableRow FROM tblSpezielleArtengruppen"
            Case eComboDatasetTyp.ArtenSpezielleArtengruppe
                ' The two branches differ only in how the scientific name and author are
                ' concatenated.
                Select Case Application.Database.DBMS
                    ' The || operator is written directly into this statement. The later " + "
                    ' rewrite therefore has nothing to change for Oracle and PostgreSQL here.
                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                        ' _ID_Parent is concatenated into the Anzahl subquery and the WHERE
                        ' subquery alike. Because the WHERE keeps only species mapped to that
                        ' group, Anzahl is at least 1 on every returned row.
                        SQL = "SELECT A.ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich, Art_Subgenus AS Art_Subgenus, Art_wissenschaftlich || ' ' || Autor AS Art_Wissenschaftlich_Autor, " &
                                "Art_User AS Art_User, Autor AS Autor, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, Flag_Visible AS Flag_Visible, Synonyme AS andere_Schreibweisen, " &
                                "wwSysCode AS wwSysCode, Art_Kuerzel AS Art_Kuerzel, SysCode AS SysCode, BfN_Code AS BfNCode, " &
                                "Code_EU AS Code_EU, Euring AS Euring, " &
                                "SystemCode AS SystemCode, ID_ArtenTyp AS ID_ArtenTyp, " &
                                "ID_TaxaStatus AS ID_TaxaStatus, '' AS TaxaStatus," &
                                "(SELECT COUNT(*) FROM tblArtengruppenMapping WHERE ID_Art=A.ID_Art AND ID_SpezielleGruppe=" & _ID_Parent & ") AS Anzahl, " &
                                "1 AS STDTableRow " &
                                "FROM tblArten A " &
                                "LEFT OUTER JOIN tblArtenMemos ON A.ID_Art = tblArtenMemos.ID_Art " &
                                "WHERE NOT A.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) " &
                                "AND (A.ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe = " & _ID_Parent & "))"
                        ' Both DBMS branches pass their finished statement to ReplaceAsStatements
                        ' before it leaves the Select.
                        NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Application.Database.OLEDBConnection)
                    Case Else
                        ' Every other DBMS gets the same statement with + between name, space and
                        ' author. The later || rewrite applies only to Oracle and PostgreSQL, so
                        ' the + stays as written here.
                        SQL = "SELECT A.ID_Art AS ID_Art, Art_Deutsch AS Art_Deutsch, Art_Wissenschaftlich AS Art_Wissenschaftlich, Art_Subgenus AS Art_Subgenus, Art_wissenschaftlich + ' ' + Autor AS Art_Wissenschaftlich_Autor, " &
                                "Art_User AS Art_User, Autor AS Autor, ID_Kategorie AS ID_Kategorie, ID_Gruppe AS ID_Gruppe, Flag_Visible AS Flag_Visible, Synonyme AS andere_Schreibweisen, " &
                                "wwSysCode AS wwSysCode, Art_Kuerzel AS Art_Kuerzel, SysCode AS SysCode, BfN_Code AS BfNCode, " &
                                "Code_EU AS Code_EU, Euring AS Euring, " &
                                "SystemCode AS SystemCode, ID_ArtenTyp AS ID_ArtenTyp, " &
                                "ID_TaxaStatus AS ID_TaxaStatus, '' AS TaxaStatus," &
                                "(SELECT COUNT(*) FROM tblArtengruppenMapping WHERE ID_Art=A.ID_Art AND ID_SpezielleGruppe=" & _ID_Parent & ") AS Anzahl, " &
                                "1 AS STDTableRow " &
                                "FROM tblArten A " &
                                "LEFT OUTER JOIN tblArtenMemos ON A.ID_Art = tblArtenMemos.ID_Art " &
                                "WHERE NOT A.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0) " &
                                "AND (A.ID_Art IN (SELECT ID_Art FROM tblArtengruppenMapping WHERE ID_SpezielleGruppe = " & _ID_Parent & "))"
                        NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(SQL, Application.Database.OLEDBConnection)
                End Select
            ' Seven person-related types share this statement and the post-processing below.
            ' Nothing in this method tells them apart, so all seven return the same rows.
            Case eComboDatasetTyp.Beobachter, eComboDatasetTyp.BatBase_Beringer, eComboDatasetTyp.BatBase_BeringerUndFinder,
                 eComboDatasetTyp.BirdBase_Beringer, eComboDatasetTyp.BirdBase_BeringerUndFinder, eComboDatasetTyp.BirdBase_Zentralen,
                 eComboDatasetTyp.BirdBase_BeringerGruppen
                ' No WHERE clause, so deleted and hidden persons are included with their flags.
                ' BeobachterBirdBase is an empty placeholder that the BirdBase edition fills after
                ' loading. Anrede comes through a left join, so persons without a matching
                ' tblUserRefList row keep NULL there.
                SQL = "SELECT tblBeobachter.GUID_Beobachter AS GUID_Beobachter, tblBeobachter.ID_Beobachter AS ID_Beobachter, " &
                      "tblBeobachter.Institution AS Institution, tblBeobachter.Beobachter AS Beobachter, tblBeobachter.Flag_Visible AS Flag_Visible, " &
                      "tblBeobachter.Ort AS Ort, tblBeobachter.Flag_Deleted AS Flag_Deleted, tblBeobachter.Flag_HomeZentrale AS Flag_HomeZentrale, " &
                      "tblBeobachter.ID_Personentyp AS ID_Personentyp, tblBeobachter.Zentrale AS Zentrale, tblBeobachter.Code_Beringer AS Code_Beringer, " &
                      "tblBeobachter.Euring AS Euring, " &
                      "'' AS BeobachterBirdBase, " &
                      "tblBeobachter.Flag_Aktuell AS Flag_Aktuell, " &
                      "tblUserRefList.ItemValue AS Anrede, " &
                      "1 AS STDTableRow " &
                      "FROM tblBeobachter " &
                      "LEFT OUTER JOIN tblUserRefList ON tblBeobachter.ID_Anrede=tblUserRefList.ID_URef"
            ' These lookup tables are read in full, including rows with Flag_Deleted set, and the
            ' flags are passed on in the result columns.
            Case eComboDatasetTyp.Gebiete_Gewaessertyp
                SQL = "SELECT tblGewaessertyp.ID_Gewaessertyp AS ID_Gewaessertyp, Gewaessertyp AS Gewaessertyp, Flag_Visible As Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGewaessertyp"
            Case eComboDatasetTyp.Gebiete_Landschaftstyp
                SQL = "SELECT tblLandschaftstyp.ID_Landschaftstyp AS ID_Landschaftstyp, Landschaftstyp AS Landschaftstyp, Flag_Visible As Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblLandschaftstyp"
            Case eComboDatasetTyp.Gebiete_KastenTyp
                SQL = "SELECT tblKastentyp.ID_Kastentyp AS ID_Kastentyp, Kastentyp AS Kastentyp, Flag_Visible As Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblKastentyp"
            Case eComboDatasetTyp.Ortstypen
                SQL = "SELECT tblOrtstyp.ID_Ortstyp AS ID_Ortstyp, Ortstyp AS Ortstyp, Flag_Visible As Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblOrtstyp"
            Case eComboDatasetTyp.OrteDetailFields
                ' NOT IN (99) leaves out one data type. Rows whose ID_Datentyp is NULL also drop
                ' out, because NOT IN against NULL is not true in SQL.
                SQL = "SELECT tblGeometrieZusatzinfo.ID_Zusatzinfo AS ID_Zusatzinfo, Kriterium AS Kriterium, Kategorie AS Kategorie, " &
                      "Flag_Visible As Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow " &
                      "FROM tblGeometrieZusatzinfo " &
                      "WHERE ID_Datentyp Not IN (99)"

            Case eComboDatasetTyp.Gebiete_ListView
                ' The fixed parent GUID requests the top-level listing. Any other _GUID_Parent
                ' lists only the direct, non-deleted children of that place.
                If GUID_Equal(_GUID_Parent, "{3BA755D0-0754-4F89-8458-2D0D1FB8636C}") Then
                    ' SQL Server, Oracle and PostgreSQL share the union form, MySQL has its own
                    ' join form, and every other system gets one fixed statement.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                            ' Unless _IncludeDisabled is set, rows with ID_Verwendung of -2 or
                            ' lower are hidden. Rows with -1 or with no value are kept.
                            If _IncludeDisabled = False Then sWhere = " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
                            ' Wrapping the union in the derived table A lets ORDER BY
                            ' A.Ortsbezeichnung sort the combined result.
                            sb.Append("SELECT A.* FROM (")
                            ' LockedItems is a correlated count of lock rows for the place with
                            ' ID_LockType > 0, so a place shows 0 when it has no active lock rows.
                            sb.Append("SELECT GUID_Ort AS 'GUID_Ort', Ortsbezeichnung AS 'Ortsbezeichnung', Synonyme AS 'Synonyme', Nummer AS 'Nummer', " &
                                      "Flag_Group AS 'Flag_Group', Geometrietyp AS 'Geometrietyp',ID_Verwendung AS 'ID_Verwendung'," &
                                      "'' AS 'SynonymeNummer',(SELECT COUNT (*) FROM tblLockStatus WHERE GUID_Item=tblGeometrie.GUID_Ort AND ID_LockType > 0) AS LockedItems, " &
                                      "ID_Owner AS 'ID_Owner', ID_Ort_FFH_BfN AS 'ID_Ort_FFH_BfN' " &
                                      "FROM tblGeometrie ")
                            ' First half: places whose parent GUID matches no place in the table,
                            ' except children of the fixed parent GUID. NOT IN yields no row for a
                            ' NULL parent, so places without a parent are added by the second
                            ' SELECT of the UNION.
                            sb.Append("WHERE Flag_Deleted=0 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Ort FROM tblGeometrie) AND NOT GUID_Parent IN (" & FormatGUID("0D2CA10C-6EA3-4AE6-8206-83D153A03D1C", Application.Database.OLEDBConnection, ",", True) & ")" & sWhere & " UNION ")
                            ' The second half selects the same column list in the same order,
                            ' which UNION needs to line up the two halves.
                            sb.Append("SELECT GUID_Ort AS 'GUID_Ort', Ortsbezeichnung AS 'Ortsbezeichnung', Synonyme AS 'Synonyme', Nummer AS 'Nummer', " &
                                      "Flag_Group AS 'Flag_Group', Geometrietyp AS 'Geometrietyp',ID_Verwendung AS 'ID_Verwendung'," &
                                      "'' AS 'SynonymeNummer',(SELECT COUNT (*) FROM tblLockStatus WHERE GUID_Item=tblGeometrie.GUID_Ort AND ID_LockType > 0) AS LockedItems, " &
                                      "ID_Owner AS 'ID_Owner', ID_Ort_FFH_BfN AS 'ID_Ort_FFH_BfN' " &
                                      "FROM tblGeometrie ")
                            ' sWhere is appended to both halves of the union, so the ID_Verwendung
                            ' filter applies to each half separately.
                            sb.Append("WHERE Flag_Deleted=0 AND GUID_Parent IS NULL" & sWhere & ") A ")
                            ' Oracle gets the union without ORDER BY. All other systems in this
                            ' branch sort by place name.
                            Select Case Application.Database.DBMS
                                Case Enums.eDBMS.eOracle
                                Case Else
                                    sb.Append("ORDER BY A.Ortsbezeichnung")
                            End Select
                            ' Applied to the builder before it is turned into SQL, so the string
                            ' taken next already includes the result.
                            NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, Application.Database.OLEDBConnection)
                            ' The string is taken only after ReplaceAsStatements has worked on the
                            ' builder.
                            SQL = sb.ToString

                        ' The MySQL form has no union and no derived table. A single self-join on
                        ' tblGeometrie decides whether a place is at the top level.
                        Case Enums.eDBMS.eMySQL
                            ' The column is qualified with A here because tblGeometrie is joined
                            ' to itself as A and B, and an unqualified ID_Verwendung would be
                            ' ambiguous.
                            If _IncludeDisabled = False Then sWhere = " AND (A.ID_Verwendung > -2 OR A.ID_Verwendung IS NULL)"
                            sb.Append("SELECT A.GUID_Ort,A.GUID_Parent, A.Ortsbezeichnung, A.Synonyme, A.Nummer, A.Flag_Group, ")
                            ' In this form LockedItems is ID_LockType of the joined tblLockStatus
                            ' row, not a count as in the other systems.
                            sb.Append("A.Geometrietyp,A.ID_Verwendung,'' AS [SynonymeNummer],A.ID_LockType AS LockedItems, A.ID_Owner AS ID_Owner, A.ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN ")
                            sb.Append("FROM tblGeometrie A ")
                            ' The self-join finds places whose parent row is missing, in place of
                            ' the NOT IN subquery used for the other systems.
                            sb.Append("LEFT OUTER JOIN tblGeometrie B ON A.GUID_Parent=B.GUID_Ort ")
                            ' This join has no ID_LockType condition, so a place without a lock
                            ' row gets NULL in LockedItems.
                            sb.Append("LEFT OUTER JOIN tblLockStatus ON A.GUID_Ort=tblLockStatus.GUID_Item ")
                            ' B.GUID_Ort IS NULL means the left join found no place for A's parent
                            ' GUID. Together with A.GUID_Parent IS NULL, this is the top-level
                            ' test.
                            sb.Append("WHERE (A.Flag_Deleted=0 AND (A.GUID_Parent IS NULL OR B.GUID_Ort IS NULL) AND ")
                            ' The explicit IS NULL keeps places without a parent, which NOT ... IN
                            ' alone would drop because the comparison with NULL is unknown.
                            sb.Append("(NOT A.GUID_Parent IN (" & FormatGUID("0D2CA10C-6EA3-4AE6-8206-83D153A03D1C", Application.Database.OLEDBConnection, ",", True) & ") OR A.GUID_Parent IS NULL)) ")
                            ' Appended after the closing bracket of the WHERE group, so the
                            ' disabled-place filter is combined with AND with the whole condition.
                            sb.Append(sWhere)
                            sb.Append("ORDER BY A.Ortsbezeichnung")
                            NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, Application.Database.OLEDBConnection)
                            SQL = sb.ToString
                        ' The remaining systems get one fixed statement with the self-join and the
                        ' correlated lock count. Unlike the two branches above, it is not passed
                        ' through ReplaceAsStatements.
                        Case Else
                            ' Qualified with A for the same reason as in the MySQL branch: both
                            ' copies of tblGeometrie are in scope.
                            If _IncludeDisabled = False Then sWhere = " AND (A.ID_Verwendung > -2 OR A.ID_Verwendung IS NULL)"
                            ' FormatGUID receives the fixed parent GUID and the connection, and
                            ' its result goes straight into the IN list. The same call shape is
                            ' used in every top-level branch.
                            SQL = "SELECT A.GUID_Ort, A.GUID_Parent, A.Ortsbezeichnung, A.Synonyme, A.Nummer, A.Flag_Group, A.Geometrietyp,A.ID_Verwendung,'' AS 'SynonymeNummer',(SELECT COUNT (*) FROM tblLockStatus WHERE GUID_Item=A.GUID_Ort AND ID_LockType > 0) AS LockedItems, A.ID_Owner AS ID_Owner, A.ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN FROM tblGeometrie A LEFT OUTER JOIN tblGeometrie B ON A.GUID_Parent=B.GUID_Ort " &
                                  "WHERE A.Flag_Deleted=0 AND (A.GUID_Parent IS NULL OR B.GUID_Ort IS NULL) AND NOT A.GUID_Parent IN (" & FormatGUID("0D2CA10C-6EA3-4AE6-8206-83D153A03D1C", Application.Database.OLEDBConnection, ",", True) & ")" & sWhere & " ORDER BY A.Ortsbezeichnung"
                    End Select
                Else
                    ' For a real parent, MySQL and all other systems differ only in how
                    ' LockedItems is obtained.
                    Select Case Application.Database.DBMS
                        Case Enums.eDBMS.eMySQL
                            If _IncludeDisabled = False Then sWhere = " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
                            ' The MySQL child list takes ID_LockType from the joined tblLockStatus
                            ' row as LockedItems. The other systems count lock rows instead.
                            sb.Append("SELECT GUID_Ort AS 'GUID_Ort', Ortsbezeichnung AS 'Ortsbezeichnung', Synonyme AS 'Synonyme', " &
                                      "Nummer AS 'Nummer', Flag_Group AS 'Flag_Group', Geometrietyp AS 'Geometrietyp',ID_Verwendung AS 'ID_Verwendung','' AS 'SynonymeNummer'," &
                                      "ID_LockType AS 'LockedItems', ID_Owner AS 'ID_Owner', ID_Ort_FFH_BfN AS 'ID_Ort_FFH_BfN' " &
                                      "FROM tblGeometrie LEFT OUTER JOIN tblLockStatus ON tblGeometrie.GUID_Ort=tblLockStatus.GUID_Item " &
                                      "WHERE Flag_Deleted=0 AND GUID_Parent=" & FormatGUID(_GUID_Parent, Application.Database.OLEDBConnection, ",", True) & sWhere)
                            ' ORDER BY comes after sWhere, so the optional filter stays inside the
                            ' WHERE clause.
                            sb.Append(" ORDER BY Ortsbezeichnung")

                        Case Else
                            If _IncludeDisabled = False Then sWhere = " AND (ID_Verwendung > -2 OR ID_Verwendung IS NULL)"
                            ' The other systems use the correlated count of lock rows with
                            ' ID_LockType > 0, as in the top-level union.
                            sb.Append("SELECT GUID_Ort AS 'GUID_Ort', Ortsbezeichnung AS 'Ortsbezeichnung', Synonyme AS 'Synonyme', " &
                                      "Nummer AS 'Nummer', Flag_Group AS 'Flag_Group', Geometrietyp AS 'Geometrietyp',ID_Verwendung AS 'ID_Verwendung','' AS 'SynonymeNummer'," &
                                      "(SELECT COUNT (*) FROM tblLockStatus WHERE GUID_Item=tblGeometrie.GUID_Ort AND ID_LockType > 0) AS LockedItems, " &
                                      "ID_Owner AS ID_Owner, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN " &
                                      "FROM tblGeometrie " &
                                      "WHERE Flag_Deleted=0 AND GUID_Parent=" & FormatGUID(_GUID_Parent, Application.Database.OLEDBConnection, ",", True) & sWhere)
                            sb.Append(" ORDER BY Ortsbezeichnung")

                    End Select
                    ' One ReplaceAsStatements call covers whichever of the two child statements
                    ' was built.
                    NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, Application.Database.OLEDBConnection)
                    SQL = sb.ToString
                End If
            Case eComboDatasetTyp.AdministrativeEinheiten_ListView
                ' The fixed parent GUID requests the top-level region listing. Any other
                ' _GUID_Parent lists the direct, non-deleted children of that region, sorted by
                ' name.
                If GUID_Equal(_GUID_Parent, "{B877B9FE-96F0-418F-8913-5F29EF85C2CB}") Then
                    ' Regions have no ID_Verwendung filter and ignore _IncludeDisabled in every
                    ' branch.
                    Select Case Application.Database.DBMS
                        ' Only SQL Server and Oracle take the union form here. PostgreSQL falls to
                        ' Case Else, unlike in the places listing.
                        Case Enums.eDBMS.eSQLServer, Enums.eDBMS.eOracle
                            sb.Append("SELECT A.* FROM (")
                            ' As for places: regions whose parent is missing from the table,
                            ' except children of the fixed GUID, united with regions that have no
                            ' parent.
                            sb.Append("SELECT GUID_Region AS 'GUID_Region', Region AS 'Region', Flag_Group AS 'Flag_Group', Flag_Valid AS 'Flag_Valid',ID_Owner AS 'ID_Owner' FROM tblRegionen " &
                                      "WHERE Flag_Deleted=0 AND GUID_Parent NOT IN (SELECT DISTINCT GUID_Region FROM tblRegionen) AND NOT GUID_Parent IN (" & FormatGUID("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", Application.Database.OLEDBConnection, ",", True) & ") UNION ")
                            ' Top-level regions without any parent make up the second half of the
                            ' union.
                            sb.Append("SELECT GUID_Region AS 'GUID_Region', Region AS 'Region', Flag_Group AS 'Flag_Group', Flag_Valid AS 'Flag_Valid',ID_Owner AS 'ID_Owner' FROM tblRegionen " &
                                      "WHERE Flag_Deleted=0 AND GUID_Parent IS NULL) A ")
                            Select Case Application.Database.DBMS
                                ' Oracle is again left unsorted. The other systems order the union
                                ' by region name.
                                Case Enums.eDBMS.eOracle
                                Case Else
                                    sb.Append("ORDER BY A.Region")
                            End Select
                            NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, Application.Database.OLEDBConnection)
                            SQL = sb.ToString

                        ' The MySQL region form mirrors the places form: a self-join finds regions
                        ' whose parent row is missing.
                        Case Enums.eDBMS.eMySQL
                            ' A.GUID_Parent is selected in the join forms but not in the union
                            ' form.
                            sb.Append("SELECT A.GUID_Region,A.GUID_Parent, A.Region, A.Flag_Group, A.Flag_Valid, A.ID_Owner ")
                            sb.Append("FROM tblRegionen A ")
                            sb.Append("LEFT OUTER JOIN tblRegionen B ON A.GUID_Parent=B.GUID_Region ")
                            sb.Append("WHERE (A.Flag_Deleted=0 AND (A.GUID_Parent IS NULL OR B.GUID_Region IS NULL) AND ")
                            ' IS NULL is tested explicitly so regions without a parent survive the
                            ' NOT IN comparison.
                            sb.Append("(NOT A.GUID_Parent IN (" & FormatGUID("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", Application.Database.OLEDBConnection, ",", True) & ") OR A.GUID_Parent IS NULL)) ")
                            sb.Append("ORDER BY A.Region")
                            NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, Application.Database.OLEDBConnection)
                            SQL = sb.ToString
                        ' Every other system, PostgreSQL included, gets one fixed statement that
                        ' is not passed through ReplaceAsStatements.
                        Case Else
                            SQL = "SELECT A.GUID_Region, A.GUID_Parent, A.Region, A.Flag_Group, A.Flag_Valid, A.ID_Owner FROM tblRegionen A " &
                                "LEFT OUTER JOIN tblRegionen B ON A.GUID_Parent=B.GUID_Region " &
                                  "WHERE A.Flag_Deleted=0 AND (A.GUID_Parent IS NULL OR B.GUID_Region IS NULL) AND NOT A.GUID_Parent IN (" & FormatGUID("{E4C99D0E-4CFE-4AB8-A7C5-9D17F0A01685}", Application.Database.OLEDBConnection, ",", True) & ") ORDER BY A.Region"
                    End Select

                Else
                    ' The child list uses the same statement on every DBMS and only sorts by
                    ' region name.
                    sb.Append("SELECT GUID_Region AS 'GUID_Region', Region AS 'Region', Flag_Group AS 'Flag_Group', Flag_Valid AS 'Flag_Valid',ID_Owner AS 'ID_Owner' FROM tblRegionen " &
                              "WHERE Flag_Deleted=0 AND GUID_Parent=" & FormatGUID(_GUID_Parent, Application.Database.OLEDBConnection, ",", True))
                    sb.Append(" ORDER BY Region")
                    NORNERIO.Standard.Components.clsGlobalFunctions.ReplaceAsStatements(sb, Application.Database.OLEDBConnection)
                    SQL = sb.ToString
                End If
            ' Formular_ID, Gewaesser, Region and Quelle follow one pattern. Each returns the
            ' distinct non-empty values of one text column, with the NULL-or-empty test spelled
            ' for the DBMS.
            Case eComboDatasetTyp.Formular_ID
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        ' Oracle stores an empty string as NULL, so the other systems' test of
                        ' NULL-or-'' is written here as NVL(...,' ') against a single space. A
                        ' value that is exactly one space is filtered out as well.
                        SQL = "SELECT DISTINCT Formular_ID, 1 AS STDTableRow FROM tblDatenZusatz WHERE NOT NVL(Formular_ID,' ') = ' '"
                    ' PostgreSQL gets COALESCE with '' for the same test.
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT Formular_ID, 1 AS STDTableRow FROM tblDatenZusatz WHERE NOT COALESCE(Formular_ID,'') = ''"
                    Case Else
                        ' Every other system uses ISNULL(Formular_ID,'').
                        SQL = "SELECT DISTINCT Formular_ID, 1 AS STDTableRow FROM tblDatenZusatz WHERE NOT ISNULL(Formular_ID,'') = ''"
                End Select
            Case eComboDatasetTyp.Gewaesser
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        ' Same single-space NVL test as for Formular_ID, applied to Gewaesser.
                        SQL = "SELECT DISTINCT Gewaesser, 1 AS STDTableRow FROM tblGeometrie WHERE NOT NVL(Gewaesser,' ') = ' '"
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT Gewaesser, 1 AS STDTableRow FROM tblGeometrie WHERE NOT COALESCE(Gewaesser,'') = ''"

                    Case Else
                        SQL = "SELECT DISTINCT Gewaesser, 1 AS STDTableRow FROM tblGeometrie WHERE NOT ISNULL(Gewaesser,'') = ''"
                End Select
            Case eComboDatasetTyp.Region
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        ' Region values are collected from both tblDaten and tblGeometrie. The
                        ' UNION and the outer DISTINCT leave each non-empty value once.
                        SQL = "SELECT DISTINCT A.Region, 1 AS STDTableRow FROM (" &
                              "SELECT DISTINCT Region FROM tblDaten UNION " &
                              "SELECT DISTINCT Region FROM tblGeometrie) A WHERE NOT NVL(A.Region,' ') = ' '"
                    ' PostgreSQL uses COALESCE on the combined Region values of both tables.
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT A.Region, 1 AS STDTableRow FROM (" &
                              "SELECT DISTINCT Region FROM tblDaten UNION " &
                              "SELECT DISTINCT Region FROM tblGeometrie) A WHERE NOT COALESCE(A.Region,'') = ''"
                    Case Else

                        SQL = "SELECT DISTINCT A.Region, 1 AS STDTableRow FROM (" &
                              "SELECT DISTINCT Region FROM tblDaten UNION " &
                              "SELECT DISTINCT Region FROM tblGeometrie) A WHERE NOT ISNULL(A.Region,'') = ''"
                End Select
            Case eComboDatasetTyp.Quelle
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        ' Quelle values come from tblDaten only.
                        SQL = "SELECT DISTINCT Quelle, 1 AS STDTableRow FROM tblDaten WHERE NOT NVL(Quelle,' ') = ' '"
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT Quelle, 1 AS STDTableRow FROM tblDaten WHERE NOT COALESCE(Quelle,'') = ''"
                    Case Else
                        SQL = "SELECT DISTINCT Quelle, 1 AS STDTableRow FROM tblDaten WHERE NOT ISNULL(Quelle,'') = ''"
                End Select
            Case eComboDatasetTyp.Biotop
                ' Biotoptyp is selected twice, as Biotop and as BiotopText, so value and display
                ' text have separate columns with the same content.
                SQL = "SELECT ID_BiotopTyp AS ID_BiotopTyp, Biotoptyp AS Biotop, Biotoptyp AS BiotopText, Flag_Deleted AS Flag_Deleted, Flag_Visible AS Flag_Visible, 1 AS STDTableRow"
                ' The biotope list is limited to the list set in the options. Its ID is
                ' concatenated into the statement as it stands.
                SQL &= " FROM tblBiotopReferenz WHERE ID_Biotop=" & Application.Optionen.Options.ID_Biotop
            Case eComboDatasetTyp.Toleranz
                Select Case Application.Version.AppEdition
                    ' The BirdBase edition shows the BirdBase text as Toleranz and skips rows
                    ' where it is empty. Both editions sort by ID_Sort.
                    Case eAppEdition.BirdBase
                        ' In the BirdBase edition the Toleranz column carries the BirdBase text.
                        ' The value column ID_Toleranz is the same in both editions.
                        SQL = "SELECT tblToleranz.ID_Toleranz AS ID_Toleranz, BirdBase AS Toleranz, Flag_Visible AS Flag_Visible, " &
                              "ID_Sort AS ID_Sort, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblToleranz WHERE BirdBase <> '' ORDER BY ID_Sort"
                    Case Else
                        SQL = "SELECT tblToleranz.ID_Toleranz AS ID_Toleranz, Toleranz AS Toleranz, Flag_Visible AS Flag_Visible, " &
                              "ID_Sort AS ID_Sort, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblToleranz ORDER BY ID_Sort"
                End Select
            ' Sammlung, Atlas, Herkunft and Datenbankherkunft are keyed by GUID columns rather
            ' than integer IDs. Datenbankherkunft carries no visibility or deletion flags.
            Case eComboDatasetTyp.Sammlung
                SQL = "SELECT tblSammlung.GUID_Sammlung AS GUID_Sammlung, Sammlung AS Sammlung, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblSammlung"
            Case eComboDatasetTyp.Atlas
                SQL = "SELECT tblAtlas.GUID_Atlas AS GUID_Atlas, Atlas AS Atlas, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblAtlas"
            Case eComboDatasetTyp.Herkunft
                SQL = "SELECT tblHerkunft.GUID_Herkunft AS GUID_Herkunft, Herkunft AS Herkunft, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblHerkunft"
            Case eComboDatasetTyp.Datenbankherkunft
                SQL = "SELECT tblDatenbankherkunft.GUID_Datenbankherkunft AS GUID_Datenbankherkunft, Datenbankherkunft AS Datenbankherkunft, 1 AS STDTableRow FROM tblDatenbankherkunft"


            ' Unlike most tblUserRefList lists below, this one has no ORDER BY.
            Case eComboDatasetTyp.TimeLineTypen
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef, ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=50"
            Case eComboDatasetTyp.Reproduktion
                ' The select list ends with STDTableRow and no trailing comma, so whatever
                ' AddFlagKategorie and AddFlagModul append must begin with its own separator.
                SQL = "SELECT tblReproduktion.ID_Reproduktion AS ID_Reproduktion, Reproduktion AS Reproduktion, Kuerzel AS Kuerzel, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                ' AddFlagKategorie and AddFlagModul are called before " FROM" is appended, so
                ' whatever they add extends the select list. The same order applies in every
                ' branch that uses them.
                SQL = AddFlagKategorie(SQL)
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblReproduktion"
            ' Nachweistyp, Alter, Einheit, Verhalten and DatenDetailFieldsGlobal build their
            ' select lists the same way as Reproduktion.
            Case eComboDatasetTyp.Nachweistyp
                SQL = "SELECT tblNachweistyp.ID_Nachweistyp AS ID_Nachweistyp, Nachweistyp AS Nachweistyp, Kuerzel AS Kuerzel, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                SQL = AddFlagKategorie(SQL)
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblNachweistyp"
            Case eComboDatasetTyp.Alter
                SQL = "SELECT tblAlter.ID_Alter AS ID_Alter, Altersdefinition AS Altersdefinition, Kuerzel AS Kuerzel, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                SQL = AddFlagKategorie(SQL)
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblAlter"
            Case eComboDatasetTyp.Besatz
                SQL = "SELECT tblBesatz.ID_Besatz AS ID_Besatz, Besatz AS Besatz, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblBesatz"
            Case eComboDatasetTyp.Verwendung
                SQL = "SELECT tblVerwendung.ID_Verwendung AS ID_Verwendung, Verwendung AS Verwendung, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblVerwendung"
            Case eComboDatasetTyp.Herausgabe
                SQL = "SELECT tblHerausgabegenauigkeit.ID_Herausgabegenauigkeit AS ID_Herausgabegenauigkeit, Herausgabegenauigkeit AS Herausgabegenauigkeit, " &
                      "Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblHerausgabegenauigkeit"
            Case eComboDatasetTyp.Deckungsgrad
                ' ID_Sort is returned, but the statement has no ORDER BY.
                SQL = "SELECT tblDeckungsgrad.ID_Deckungsgrad AS ID_Deckungsgrad, Deckungsgrad AS Deckungsgrad, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, ID_Sort AS ID_Sort, 1 AS STDTableRow FROM tblDeckungsgrad"
            Case eComboDatasetTyp.Einheit
                SQL = "SELECT tblEinheiten.ID_Einheit AS ID_Einheit, Einheit AS Einheit, Kuerzel AS Kuerzel, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                SQL = AddFlagKategorie(SQL)
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblEinheiten"
            Case eComboDatasetTyp.Flaechendeckung
                SQL = "SELECT tblFlaechendeckung.ID_Flaechendeckung AS ID_Flaechendeckung, Flaechendeckung AS Flaechendeckung, Flag_Visible AS Flag_Visible, ID_Sort AS ID_Sort, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblFlaechendeckung"
            ' Habitat gets only the module flag and not the category flag.
            Case eComboDatasetTyp.Habitat
                SQL = "SELECT tblHabitat.ID_Habitat AS ID_Habitat, Habitat AS Habitat, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblHabitat"

            ' The lists themselves, keyed by ID_Biotop. That is the column the Biotop type filters
            ' tblBiotopReferenz by.
            Case eComboDatasetTyp.BiotoptypenListen
                SQL = "SELECT tblBiotop.ID_Biotop AS ID_Biotop, " &
                      "Biotop AS Biotop, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow " &
                      "FROM tblBiotop"
            ' The names loaded here get a fixed prefix in the post-processing.
            Case eComboDatasetTyp.CheckGroups
                SQL = "SELECT tblCheckGroups.ID_CheckGroup AS ID_CheckGroup, CheckGroup AS CheckGroup, Bundesland AS Bundesland, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblCheckGroups"
            ' All non-deleted places, hidden ones included with their Flag_Visible.
            Case eComboDatasetTyp.Orte
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, " &
                      "Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, ID_Verwendung AS ID_Verwendung, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0"
            ' The IN subquery keeps a place once, even when it has several type rows with the same
            ' ID_Ortstyp.
            Case eComboDatasetTyp.BatBase_Beringungsorte
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, " &
                      "Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, ID_Verwendung AS ID_Verwendung, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=22)" 'Beringungsort
            ' A place that has both listed type IDs still appears only once.
            Case eComboDatasetTyp.BirdBase_Beringungsorte
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, " &
                      "Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, ID_Verwendung AS ID_Verwendung, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (28,29))" 'Beringungsort
            ' ID_Ortstyp 28 is also in the list of BirdBase_Beringungsorte, so every row here also
            ' appears in that list.
            Case eComboDatasetTyp.BirdBase_Referenzorte
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, " &
                      "Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, ID_Verwendung AS ID_Verwendung, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp=28)" 'Referenzort
            ' Regiontyp is an empty placeholder that the post-processing fills from ID_Regiontyp.
            Case eComboDatasetTyp.AdministrativeEinheiten
                SQL = "SELECT tblRegionen.GUID_Region AS GUID_Region, GUID_Parent AS GUID_Parent, Region AS Region, Flag_Visible AS Flag_Visible, " &
                      "Flag_Valid AS Flag_Valid, Kuerzel AS Kuerzel, Euring AS Euring, ID_Regiontyp AS ID_Regiontyp, '' AS Regiontyp, 1 AS STDTableRow " &
                      "FROM tblRegionen WHERE Flag_Deleted=0"
            Case eComboDatasetTyp.FFHUGs
                ' After loading, the FFH BfN ID is appended to Ortsbezeichnung for this type.
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, " &
                      "Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, " &
                      "Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7, " &
                      "ID_Art_FFH_BfN AS ID_Art_FFH_BfN, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp = 12)"
            Case eComboDatasetTyp.FFHUGsUndManagementOrte
                ' Two place types are combined here. The post-processing treats this type exactly
                ' like FFHUGs.
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, ID_Ort_FFH_BFN AS ID_Ort_FFH_BFN, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, " &
                      "Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, " &
                      "Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7, " &
                      "ID_Art_FFH_BfN AS ID_Art_FFH_BfN, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp IN (12,44))"
            Case eComboDatasetTyp.FFHTGs
                ' Unlike the two types above, FFHTGs has no post-processing, so Ortsbezeichnung is
                ' returned as loaded.
                SQL = "SELECT tblGeometrie.GUID_Ort AS GUID_Ort, GUID_Parent AS GUID_Parent, Ortsbezeichnung AS Ortsbezeichnung, Synonyme AS Synonyme, Flag_Visible AS Flag_Visible, " &
                      "Flag_FFHZeitraum_3 AS Flag_FFHZeitraum_3, Flag_FFHZeitraum_4 AS Flag_FFHZeitraum_4, " &
                      "Flag_FFHZeitraum_5 AS Flag_FFHZeitraum_5, Flag_FFHZeitraum_6 AS Flag_FFHZeitraum_6, Flag_FFHZeitraum_7 AS Flag_FFHZeitraum_7, " &
                      "ID_Art_FFH_BfN AS ID_Art_FFH_BfN, ID_Ort_FFH_BfN AS ID_Ort_FFH_BfN, ID_LRT_FFH_BfN AS ID_LRT_FFH_BfN, 1 AS STDTableRow " &
                      "FROM tblGeometrie WHERE Flag_Deleted=0 AND GUID_Ort IN (SELECT GUID_Ort FROM tblGeometrieOrtstypen WHERE ID_Ortstyp = 13)"
            Case eComboDatasetTyp.Quartiertyp
                ' Quartiertyp and Qualitaet are plain lookups without AddFlagKategorie or
                ' AddFlagModul.
                SQL = "SELECT tblQuartiertyp.ID_Quartiertyp AS ID_Quartiertyp, Quartiertyp AS Quartiertyp, Kuerzel AS Kuerzel, " &
                      "Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblQuartiertyp"
            Case eComboDatasetTyp.Qualitaet
                SQL = "SELECT tblQualitaet.ID_Qualitaet AS ID_Qualitaet, Qualitaet AS Qualitaet, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblQualitaet"
            Case eComboDatasetTyp.Verhalten
                SQL = "SELECT tblVerhalten.ID_Verhalten AS ID_Verhalten, Verhalten AS Verhalten, Kuerzel AS Kuerzel, " &
                      "Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                SQL = AddFlagKategorie(SQL)
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblVerhalten"
            Case eComboDatasetTyp.Verletzung
                ' From here on most lists read tblUserRefList, filtered by one ID_UF value and
                ' sorted by ItemValue. The ID_UF number alone decides which list is loaded.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=46 ORDER BY ItemValue"
            Case eComboDatasetTyp.AktuellerZustand
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=47 ORDER BY ItemValue"
            Case eComboDatasetTyp.Koerperseite
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=45 ORDER BY ItemValue"
            Case eComboDatasetTyp.BatBase_Ringfarbe
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=48 ORDER BY ItemValue"
            Case eComboDatasetTyp.BatBase_Biotope
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=51 ORDER BY ItemValue"
            Case eComboDatasetTyp.LockType
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=52 ORDER BY ItemValue"
            Case eComboDatasetTyp.GenauigkeitAnzahl
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=64 ORDER BY ItemValue"
            Case eComboDatasetTyp.Nachweissicherheit
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=67 ORDER BY ItemValue"
            Case eComboDatasetTyp.GenauigkeitDatum
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=65 ORDER BY ItemValue"
            Case eComboDatasetTyp.FundTyp
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=66 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BStatus_1
                ' The BirdBase lists add the Euring and BirdBase columns to the common
                ' tblUserRefList columns.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                      "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=79 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BStatus_2
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=80 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BStatus_3
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=81 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BStatus_4
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=82 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Ringmaterial
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=76 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BeringerStatus
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=69 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BeringerAktivitaet
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=68 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BeringerMitteilung
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=74 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_ArtSonderkennteichen
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=83 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_InhaltSonderkennteichen
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=84 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Ringverwendung
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=88 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Verweistyp
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=87 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_VerifikationRing
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=86 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Fundstatus
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=85 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Fundursache
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=72 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Fundzustand
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=73 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Bearbeitungsstatus
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=91 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_Ringfarben
                ' Ringfarben also carries the item text in four languages next to ItemValue.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, ItemValue_German AS ItemValue_German, ItemValue_English AS ItemValue_English, " &
                      "ItemValue_French AS ItemValue_French, ItemValue_Spanish AS ItemValue_Spanish, " &
                      "Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=71 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_AliasTyp
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=89 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_BeringerAdressierung
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=90 ORDER BY ItemValue"
            Case eComboDatasetTyp.BirdBase_ZentraleAdressierung
                ' Only two entries of the list 90 are offered here. Their texts get "Person"
                ' replaced by "Zentrale" after loading.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "Euring AS Euring, BirdBase AS BirdBase, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=90 AND ID_URef IN (528,530) ORDER BY ItemValue"
            Case eComboDatasetTyp.Anrede
                ' Anrede and AbdruckPosition use the plain column set without Euring or BirdBase.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=92 ORDER BY ItemValue"
            Case eComboDatasetTyp.AbdruckPosition
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, " &
                  "1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=93 ORDER BY ItemValue"
            Case eComboDatasetTyp.Gebiete_Naturraum
                ' Gebiete_Naturraum and Gebiete_Biberrevierdetail add KeyValue to the common
                ' columns.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=94 ORDER BY ItemValue"
            Case eComboDatasetTyp.Gebiete_Biberrevierdetail
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, " &
                      "Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=97 ORDER BY ItemValue"
            Case eComboDatasetTyp.Gebiete_Pflanzengesellschaft
                ' The Gebiete lists from here read tblGeometrieReferenzen, filtered by one
                ' ID_Zusatzinfo and sorted by Wert.
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=118 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Verlustgruende
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=123 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Meer
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=129 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Lichtverhaeltnisse
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=115 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Wasserhaushalt
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=116 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Exposition
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=109 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Nutzung
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=113 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Beeintraechtigung
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=106 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Nutzung_Intensitaet
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=112 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Verteilung_der_Art
                SQL = "SELECT tblGeometrieReferenzen.ID_Referenz AS ID_Referenz, Wert AS Wert, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblGeometrieReferenzen WHERE ID_Zusatzinfo=110 ORDER BY Wert"
            Case eComboDatasetTyp.Gebiete_Einzugsgebiet
                ' Gebiete_Einzugsgebiet is read from tblUserRefList again and, unlike
                ' Gebiete_Ortsstatus, includes KeyValue.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=95 ORDER BY ItemValue"
            Case eComboDatasetTyp.Gebiete_Ortsstatus
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=96 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesAnordnungOderMethode
                ' The Habides lists and Territorium_Wolf each read one fixed ID_UF list with the
                ' common columns.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=108 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesBeförderungsarten
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=107 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesGrundAusnahmeregelung
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=105 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesLaender
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=103 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesRechtsgrundlage
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=106 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesRegionen
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=104 ORDER BY ItemValue"
            Case eComboDatasetTyp.HabidesTaetigkeit
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=109 ORDER BY ItemValue"
            Case eComboDatasetTyp.Territorium_Wolf
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=111 ORDER BY ItemValue"
            ' RingserieText joins Zentrale, a space and Ringserie. Example: "X" and "12" give "X
            ' 12". Flag_HomeZentrale comes from a left join to the person with type 3 and the same
            ' Zentrale. Series without such a person keep NULL there.
            Case eComboDatasetTyp.Ringserie
                ' The + concatenation is converted to || for Oracle and PostgreSQL further down.
                SQL = "SELECT tblRingserien.GUID_Ringserie AS GUID_Ringserie, Ringserie AS Ringserie, tblRingserien.Zentrale AS Zentrale," &
                      "tblRingserien.Zentrale + ' ' + Ringserie AS 'RingserieText', ID_AddIn AS ID_AddIn, 1 AS STDTableRow, " &
                      "tblBeobachter.Flag_HomeZentrale AS Flag_HomeZentrale FROM tblRingserien LEFT OUTER JOIN tblBeobachter ON tblRingserien.Zentrale=tblBeobachter.Zentrale " &
                      "AND tblBeobachter.ID_Personentyp=3"
            Case eComboDatasetTyp.DummyArt
                ' Wert doubles as value and display text, so the combo box can bind both to the
                ' same data.
                SQL = "SELECT DISTINCT Wert AS Wert, Wert AS WertText, 1 AS STDTableRow FROM tblDetails WHERE ID_UF=3 ORDER BY Wert"
            Case eComboDatasetTyp.Hangplatz
                ' Hangplatz through Wuchsstelle are plain lookups with the same column layout.
                ' Sprache is the only one without Flag_Visible.
                SQL = "SELECT tblHangplatz.ID_Hangplatz AS ID_Hangplatz, Hangplatz AS Hangplatz, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblHangplatz"
            Case eComboDatasetTyp.Lage
                SQL = "SELECT tblLage.ID_Lage AS ID_Lage, Lage AS Lage, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblLage"
            Case eComboDatasetTyp.Landschaftstyp
                SQL = "SELECT tblLandschaftstyp.ID_Landschaftstyp AS ID_Landschaftstyp, Landschaftstyp AS Landschaftstyp, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblLandschaftstyp"
            Case eComboDatasetTyp.Material
                SQL = "SELECT tblMaterial.ID_Material AS ID_Material, Material AS Material, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblMaterial"
            Case eComboDatasetTyp.Revierstatus
                SQL = "SELECT tblRevierstatus.ID_Revierstatus AS ID_Revierstatus, Revierstatus AS Revierstatus, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblRevierstatus"
            Case eComboDatasetTyp.Schichten
                SQL = "SELECT tblSchichten.ID_Schicht AS ID_Schicht, Schicht AS Schicht, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblSchichten"
            Case eComboDatasetTyp.Stadium
                SQL = "SELECT tblStadium.ID_Stadium AS ID_Stadium, Stadium AS Stadium, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblStadium"
            Case eComboDatasetTyp.Substrat
                SQL = "SELECT tblSubstrat.ID_Substrat AS ID_Substrat, Substrat AS Substrat, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblSubstrat"
            Case eComboDatasetTyp.Substratzustand
                SQL = "SELECT tblSubstratzustand.ID_Substratzustand AS ID_Substratzustand, Substratzustand AS Substratzustand, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblSubstratzustand"
            Case eComboDatasetTyp.Sprache
                SQL = "SELECT tblSprache.ID_Sprache AS ID_Sprache, Sprache AS Sprache, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblSprache"
            Case eComboDatasetTyp.Wuchsstelle
                SQL = "SELECT tblWuchsstelle.ID_Wuchsstelle AS ID_Wuchsstelle, Wuchsstelle AS Wuchsstelle, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblWuchsstelle"
            Case eComboDatasetTyp.ID_UF_59
                ' This list is named only after its ID_UF value and uses the common tblUserRefList
                ' columns.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=59 ORDER BY ItemValue"
            Case eComboDatasetTyp.MonitoringReferenz
                ' MonitoringReferenz returns Flag_Deprecated in place of Flag_Visible, and
                ' ID_Parameter next to ID_Sort.
                SQL = "SELECT tblMonitoringReferenz.ID_Referenz AS ID_Referenz,Referenz AS Referenz,Flag_Deprecated AS Flag_Deprecated,Flag_Deleted AS Flag_Deleted, " &
                      "ID_Sort AS ID_Sort, ID_Parameter AS ID_Parameter, 1 AS STDTableRow FROM tblMonitoringReferenz"
            Case eComboDatasetTyp.Benutzer
                ' Benutzer has no visibility flag, and deleted users are included with
                ' Flag_Deleted.
                SQL = "SELECT tblUser.GUID_User AS GUID_User, UserName AS UserName, 1 AS STDTableRow, Flag_Deleted AS Flag_Deleted FROM tblUser"
            Case eComboDatasetTyp.ArtenTyp
                ' ArtenTyp and Beschreibung are combined into one display text after loading.
                SQL = "SELECT tblArtenTyp.ID_ArtenTyp AS ID_ArtenTyp, ArtenTyp AS ArtenTyp, Beschreibung AS Beschreibung, ID_Sort AS ID_Sort, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblArtenTyp"
            Case eComboDatasetTyp.GeographischeEinheiten
                ' The inner join keeps only items whose group ID has a tblUserRefList row.
                ' GeographicItemGroup carries that row's ItemValue.
                SQL = "SELECT tblGeographicItems.ID_GeographicItem AS ID_GeographicItem, tblGeographicItems.GeographicItem AS GeographicItem, tblGeographicItems.ID_GeographicItemGroup AS ID_GeographicItemGroup, tblGeographicItems.Flag_Deleted AS Flag_Deleted, tblUserRefList.ItemValue AS GeographicItemGroup, 1 AS STDTableRow FROM tblGeographicItems INNER JOIN tblUserRefList ON tblGeographicItems.ID_GeographicItemGroup = tblUserRefList.ID_URef"

            Case eComboDatasetTyp.DatenDetailFieldsGlobal
                ' This is the only field list filtered to Flag_Deleted=0 in the statement, and it
                ' also leaves out five fixed ID_UF values.
                SQL = "SELECT tblUserFields.ID_UF AS ID_UF, UserField AS UserField, Kategorie AS Kategorie, ID_DatenTyp AS ID_Datentyp, ID_DT AS ID_DT, CountDecimal AS CountDecimal, Description AS Description, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow"
                SQL = AddFlagKategorie(SQL)
                SQL = AddFlagModul(SQL)
                SQL &= " FROM tblUserFields " &
                      "WHERE Flag_Deleted=0 AND NOT ID_UF IN (4,5,43,6,110)"
            Case eComboDatasetTyp.DatenDetailFieldsUser
                ' Free-text detail names are those whose ID_UF is 0 or NULL. Each branch spells
                ' this test in its own dialect.
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        SQL = "SELECT DISTINCT UserItem AS UserItem FROM tblDetails WHERE NVL(ID_UF,0)=0"
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT UserItem AS UserItem FROM tblDetails WHERE COALESCE(ID_UF,0)=0"
                    Case Enums.eDBMS.eSQLServer
                        SQL = "SELECT DISTINCT UserItem AS UserItem FROM tblDetails WHERE ISNULL(ID_UF,0)=0"
                    Case Else
                        ' Access and MySQL do not share a two-argument NULL replacement with the
                        ' systems above, so NULL and 0 are tested explicitly.
                        SQL = "SELECT DISTINCT UserItem AS UserItem FROM tblDetails WHERE (ID_UF=0 OR ID_UF IS NULL)"
                End Select
            Case eComboDatasetTyp.DatenAnzahlFields
                ' The Anzahl, Fischkataster, Journal and remaining lists follow the tblUserRefList
                ' pattern with their own ID_UF numbers.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=119 ORDER BY ItemValue"
            Case eComboDatasetTyp.Fischkataster_Anlass
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=121 ORDER BY ItemValue"
            Case eComboDatasetTyp.Fischkataster_ObereFischereibehoerde
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=127 ORDER BY ItemValue"
            Case eComboDatasetTyp.Fischkataster_Erfassungstyp
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=120 ORDER BY ItemValue"
            Case eComboDatasetTyp.Fischkataster_Stromart
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=122 ORDER BY ItemValue"

            Case eComboDatasetTyp.Status_Maßnahme
                ' Status_Maßnahme and the three Journal lists include KeyValue.
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=133 ORDER BY ItemValue"
            Case eComboDatasetTyp.Journal_Gefaehrdung
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=135 ORDER BY ItemValue"
            Case eComboDatasetTyp.Journal_Konflikt
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=134 ORDER BY ItemValue"
            Case eComboDatasetTyp.Journal_Massnahme
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, KeyValue AS KeyValue, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=136 ORDER BY ItemValue"
            Case eComboDatasetTyp.Motiv
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=152 ORDER BY ItemValue"
            Case eComboDatasetTyp.Freigabe
                SQL = "SELECT tblUserRefList.ID_URef AS ID_URef,ItemValue AS ItemValue, Flag_Visible AS Flag_Visible, Flag_Deleted AS Flag_Deleted, 1 AS STDTableRow FROM tblUserRefList WHERE ID_UF=151 ORDER BY ItemValue"
            Case eComboDatasetTyp.FFHLRT
                ' Anzahl_Bewertungen is computed per row here and turned into HasBewertungen after
                ' loading.
                SQL = "SELECT tblFFHLRT.ID_LRT AS ID_LRT,tblFFHLRT.Bezeichnung AS Bezeichnung, Flag_Deleted AS Flag_Deleted, CodeFFH AS CodeFFH, (SELECT COUNT(*) FROM tblFFHLRTBewertung WHERE tblFFHLRTBewertung.ID_LRT=tblFFHLRT.ID_LRT) AS Anzahl_Bewertungen, 1 AS STDTableRow FROM tblFFHLRT ORDER BY Bezeichnung"
            Case eComboDatasetTyp.Literatur
                ' Only the ORDER BY differs between the two Literatur statements.
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eSQLServer
                        ' On SQL Server Titel is cast to varchar(MAX) before sorting. The other
                        ' systems sort by the column as it is.
                        SQL = "SELECT tblLiteratur.GUID_Literatur AS GUID_Literatur,tblLiteratur.Titel AS Titel, tblLiteratur.Autor AS Autor, Flag_Deleted AS Flag_Deleted, Flag_Visible AS Flag_Visible, 1 AS STDTableRow FROM tblLiteratur ORDER BY CAST(Titel AS varchar(MAX))"
                    ' Every other DBMS sorts by Titel as it is.
                    Case Else
                        SQL = "SELECT tblLiteratur.GUID_Literatur AS GUID_Literatur,tblLiteratur.Titel AS Titel, tblLiteratur.Autor AS Autor, Flag_Deleted AS Flag_Deleted, Flag_Visible AS Flag_Visible, 1 AS STDTableRow FROM tblLiteratur ORDER BY Titel"
                End Select
            Case eComboDatasetTyp.BNatschG
                ' Both Status and StatusText carry the BNatSchG value, so a combo box can bind
                ' value and text separately. Only non-deleted species contribute values.
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        SQL = "SELECT DISTINCT BNatSchG AS Status,BNatschG AS StatusText, 1 AS STDTableRow FROM tblArten WHERE NVL(BNatSchG,' ') <> ' ' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT BNatSchG AS Status,BNatschG AS StatusText, 1 AS STDTableRow FROM tblArten WHERE COALESCE(BNatSchG,'') <> '' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                    Case Enums.eDBMS.eSQLServer
                        SQL = "SELECT DISTINCT BNatSchG AS Status,BNatschG AS StatusText, 1 AS STDTableRow FROM tblArten WHERE ISNULL(BNatSchG,'') <> '' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                    Case Else
                        ' The fallback spells out both the NULL test and the '' test, so no
                        ' DBMS-specific function is needed.
                        SQL = "SELECT DISTINCT BNatSchG AS Status,BNatschG AS StatusText, 1 AS STDTableRow FROM tblArten WHERE NOT BNatSchG IS NULL AND NOT BNatschG='' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                End Select

            Case eComboDatasetTyp.Natura2000
                ' Natura2000 uses the same pattern on the FFH column of tblArten.
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        SQL = "SELECT DISTINCT FFH AS Status,FFH AS StatusText, 1 AS STDTableRow FROM tblArten WHERE NVL(FFH,' ') <> ' ' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                    Case Enums.eDBMS.ePostGreSQL
                        SQL = "SELECT DISTINCT FFH AS Status,FFH AS StatusText, 1 AS STDTableRow FROM tblArten WHERE COALESCE(FFH,'') <> '' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                    Case Enums.eDBMS.eSQLServer
                        SQL = "SELECT DISTINCT FFH AS Status,FFH AS StatusText, 1 AS STDTableRow FROM tblArten WHERE ISNULL(FFH,'') <> '' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                    Case Else
                        SQL = "SELECT DISTINCT FFH AS Status,FFH AS StatusText, 1 AS STDTableRow FROM tblArten WHERE NOT FFH IS NULL AND NOT FFH='' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)"
                End Select
            Case eComboDatasetTyp.RoteListe
                ' The builder is cleared before the loop. Its length is then used to tell the
                ' first SELECT from the rest.
                sb.Clear()
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eOracle
                        ' One SELECT per column RL20001 to RL20017, giving 17 in all, joined with
                        ' UNION. ID_Bundesland carries the loop number, so identical status texts
                        ' from different columns stay separate rows. Only duplicates within one
                        ' column are merged.
                        For i As Integer = 20001 To 20017
                            ' sb was cleared above, so only the first SELECT goes in without a
                            ' leading UNION.
                            If sb.Length > 0 Then sb.Append(" UNION ")
                            ' Example: i = 20001 gives "SELECT DISTINCT RL20001 AS Status, RL20001
                            ' AS StatusText,20001 AS ID_Bundesland, 1 AS STDTableRow FROM tblArten
                            ' WHERE ...".
                            sb.Append("SELECT DISTINCT RL" & i & " AS Status, RL" & i & " AS StatusText,")
                            ' Oracle has no separate empty-string test, because '' is NULL there.
                            ' On the other systems both NULL and '' are excluded.
                            sb.Append(i & " AS ID_Bundesland, 1 AS STDTableRow FROM tblArten WHERE NOT RL" & i & " IS NULL AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)")
                        Next
                    Case Else
                        ' The loop for all other systems is identical except for the added RL=''
                        ' test.
                        For i As Integer = 20001 To 20017
                            If sb.Length > 0 Then sb.Append(" UNION ")
                            sb.Append("SELECT DISTINCT RL" & i & " AS Status, RL" & i & " AS StatusText,")
                            sb.Append(i & " AS ID_Bundesland, 1 AS STDTableRow FROM tblArten WHERE NOT RL" & i & " IS NULL AND NOT RL" & i & "='' AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten WHERE Flag_Deleted=0)")
                        Next
                End Select
                ' The 17 joined SELECTs have no ORDER BY, so the row order is left to the
                ' database.
                SQL = sb.ToString

            Case eComboDatasetTyp.Bundesland
                ' These types take their rows from GetDataTable with the given display and value
                ' column names, and no database query is sent for them.
                _TMPDataset = New DataSet
                ' Each of these calls passes the enum, the display and value column names, True
                ' and Nothing. Only Personentyp passes a list in the last argument.
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Bundesland, "Bundesland", "ID_Bundesland", True, Nothing))
            Case eComboDatasetTyp.UnklareMeldung
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.UnklareMeldung, "UnklareMeldung", "ID_UnklareMeldung", True, Nothing))
            Case eComboDatasetTyp.Geschlecht
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Geschlecht, "Geschlecht", "ID_Geschlecht", True, Nothing))
            Case eComboDatasetTyp.Korrekturtypen
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Korrekturtyp, "Korrekturtyp", "ID_Korrekturtyp", True, Nothing))

            Case eComboDatasetTyp.RegionTypen
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.RegionTypen, "RegionTyp", "ID_RegionTyp", True, Nothing))
            Case eComboDatasetTyp.Personentyp
                ' Person type IDs that are always passed on: 3. BatBase users without place edit
                ' rights also get 1 and 2. In the BirdBase edition, users without BirdBase place
                ' edit rights get 8, 7 and 4. Other editions always get 8, 7, 4 and 5.
                Dim lSubItemsVisible As New List(Of Integer)
                lSubItemsVisible.Add(3)
                If Application.UserRights.AllowEditBatBaseOrte = False Then
                    lSubItemsVisible.Add(1)
                    lSubItemsVisible.Add(2)
                End If
                If Application.Version.AppEdition = eAppEdition.BirdBase Then
                    If Application.UserRights.AllowEditBirdBaseOrte = False Then
                        lSubItemsVisible.Add(8)
                        lSubItemsVisible.Add(7)
                        lSubItemsVisible.Add(4)
                    End If
                Else
                    lSubItemsVisible.Add(8)
                    lSubItemsVisible.Add(7)
                    lSubItemsVisible.Add(4)
                    lSubItemsVisible.Add(5)
                End If
                _TMPDataset = New DataSet
                ' Example: without the BatBase place right in a non-BirdBase edition, the list
                ' passed here is 3, 1, 2, 8, 7, 4, 5. In the BirdBase edition with both place
                ' rights set, it is only 3.
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Personentypen, "Personentyp", "ID_Personentyp", True, lSubItemsVisible))

            Case eComboDatasetTyp.Synchronisation
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Synchronisieren, "SynchronisationText", "Synchronisation", True, Nothing))

            Case eComboDatasetTyp.Benutzer_UseHerkuenfte
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Benutzer_UseHerkuenfte, "UseHerkuenfteText", "UseHerkuenfte", True, Nothing))

            Case eComboDatasetTyp.KorrekturElementStatus
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.KorrekturElementStatus, "KorrekturElementStatusText", "KorrekturElementStatus", True, Nothing))

            Case eComboDatasetTyp.ArtDerBeobachtung
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.ArtDerBeobachtung, "ArtDerBeobachtungText", "ArtDerBeobachtung", True, Nothing))

            Case eComboDatasetTyp.JaNein
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.JaNein, "JaNeinText", "JaNein", True, Nothing))

            Case eComboDatasetTyp.JaNeinOhneNull
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.JaNeinOhneNull, "JaNeinText", "JaNein", True, Nothing))

            Case eComboDatasetTyp.Ja
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Ja, "JaNeinText", "JaNein", True, Nothing))

            Case eComboDatasetTyp.Nein
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.Nein, "JaNeinText", "JaNein", True, Nothing))

            Case eComboDatasetTyp.Benutzergruppe
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.UserGroups, "UserGroup", "ID_UserGroup", True, Nothing))

            Case eComboDatasetTyp.LageImFFHGebiet
                _TMPDataset = New DataSet
                _TMPDataset.Tables.Add(GetDataTable(eEnumDataTables.LageImFFHGebiet, "LageImFFHGebietText", "LageImFFHGebiet", True, Nothing))

            ' Unlike Zusatzmodule below, the Unbekannt entry shows _EmptyItemText here instead of
            ' its enum description. The two Großvögel entries use fixed labels in both lists.
            Case eComboDatasetTyp.EditZusatzmodule
                ' Both Zusatzmodule types build the same three-column table by hand: text, integer
                ' ID and STDTableRow.
                _TMPDataset = New DataSet
                Dim col As DataColumn
                Dim table As New DataTable
                ' System.Type.GetType with the full type name gives the column types String and
                ' Int32.
                col = New DataColumn("AddIn", System.Type.GetType("System.String"))
                table.Columns.Add(col)
                col = New DataColumn("ID_AddIn", System.Type.GetType("System.Int32"))
                table.Columns.Add(col)
                col = New DataColumn("STDTableRow", System.Type.GetType("System.Int32"))
                table.Columns.Add(col)
                Dim row As DataRow
                ' One row per value of eAddInType, in the order Enum.GetValues returns them, which
                ' is ascending by value.
                For Each t As clsEnums.eAddInType In System.Enum.GetValues(GetType(clsEnums.eAddInType))
                    Select Case t
                        Case clsEnums.eAddInType.Unbekannt
                            ' Rows.Add() with no values appends an empty row at once, and the With
                            ' block then fills its three columns.
                            row = table.Rows.Add()
                            With row
                                .Item("AddIn") = _EmptyItemText
                                ' CInt stores the enum's numeric value, so ID_AddIn matches the
                                ' eAddInType value.
                                .Item("ID_AddIn") = CInt(t)
                                .Item("STDTableRow") = 1
                            End With
                        Case clsEnums.eAddInType.Grossvoegel_Brutplatz
                            row = table.Rows.Add()
                            With row
                                .Item("AddIn") = "Großvögel (Brutplatz)"
                                .Item("ID_AddIn") = CInt(t)
                                .Item("STDTableRow") = 1
                            End With
                        Case clsEnums.eAddInType.Grossvoegel_Rastplatz
                            row = table.Rows.Add()
                            With row
                                .Item("AddIn") = "Großvögel (Rastplatz)"
                                .Item("ID_AddIn") = CInt(t)
                                .Item("STDTableRow") = 1
                            End With
                        Case Else
                            row = table.Rows.Add()
                            With row
                                ' All other values show the description from
                                ' clsEnums.GetEnumDescription.
                                .Item("AddIn") = clsEnums.GetEnumDescription(t)
                                .Item("ID_AddIn") = CInt(t)
                                .Item("STDTableRow") = 1
                            End With
                    End Select
                Next
                ' The table goes into the new DataSet only after every enum value has a row.
                _TMPDataset.Tables.Add(table)

            Case eComboDatasetTyp.Zusatzmodule
                _TMPDataset = New DataSet
                Dim col As DataColumn
                Dim table As New DataTable
                col = New DataColumn("AddIn", System.Type.GetType("System.String"))
                table.Columns.Add(col)
                col = New DataColumn("ID_AddIn", System.Type.GetType("System.Int32"))
                table.Columns.Add(col)
                col = New DataColumn("STDTableRow", System.Type.GetType("System.Int32"))
                table.Columns.Add(col)
                Dim row As DataRow
                ' Here Unbekannt falls through to Case Else and gets its enum description instead
                ' of _EmptyItemText.
                For Each t As clsEnums.eAddInType In System.Enum.GetValues(GetType(clsEnums.eAddInType))
                    ' The row is appended before its text is chosen, so each enum value gets
                    ' exactly one row whichever Case applies.
                    row = table.Rows.Add()
                    With row
                        Select Case t
                            Case clsEnums.eAddInType.Grossvoegel_Brutplatz
                                .Item("AddIn") = "Großvögel (Brutplatz)"
                            Case clsEnums.eAddInType.Grossvoegel_Rastplatz
                                .Item("AddIn") = "Großvögel (Rastplatz)"
                            Case Else
                                .Item("AddIn") = clsEnums.GetEnumDescription(t)
                        End Select
                        .Item("ID_AddIn") = CInt(t)
                        .Item("STDTableRow") = 1
                    End With
                Next
                ' SQL stays empty for this type, so the query block below is skipped and this
                ' table is returned.
                _TMPDataset.Tables.Add(table)

        End Select

        ' Types that build their table in memory leave SQL empty and skip this block. Their
        ' _TMPDataset was already set in the Select above.
        If SQL.Trim <> "" Then
            'temporär:
            If Application.Database.OLEDBConnection IsNot Nothing Then
                ' Only Access, Oracle and PostgreSQL get rewrites here. When OLEDBConnection is
                ' Nothing, the rewrites are skipped, but ReplaceFieldAlias and GetDataSet still
                ' run.
                Select Case Application.Database.DBMS
                    Case Enums.eDBMS.eAccess
                        ' Statements here are written with "LEFT OUTER JOIN" and rewritten for
                        ' Access at this point. New joins must use that exact spelling to get the
                        ' rewrite.
                        SQL = SQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

                    Case Enums.eDBMS.eOracle, Enums.eDBMS.ePostGreSQL
                        ' Oracle and PostgreSQL concatenate strings with || rather than +, so
                        ' every " + " with a space on each side is rewritten for them. This is not
                        ' limited to concatenation: an arithmetic addition written with those
                        ' spaces is rewritten too, and statements that already use || (such as the
                        ' ArtenSpezielleArtengruppe branch) pass through unchanged.
                        SQL = SQL.Replace(" + ", " || ")

                End Select
            End If

            ' This runs after the dialect rewrites, so it receives the statement in its final
            ' Access or || form.
            SQL = Application.NetObjects.Access.ReplaceFieldAlias(SQL, Application.Database.DBMS)
            ' The statement runs on the shared connection and inside the current OLEDB
            ' transaction, if there is one, with the configured command timeout.
            _TMPDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                   SQL, Application.Database.CommandTimeOut,
                                                                   False, Application.Database.OLEDBTransaction, False, 0)
            ' A Nothing result is retried exactly once after letting pending window messages run.
            ' If the retry also gives Nothing, the method returns Nothing below.
            If _TMPDataset Is Nothing Then
                System.Windows.Forms.Application.DoEvents()
                ' The retry uses exactly the same statement and arguments as the first attempt.
                _TMPDataset = Application.NetObjects.Access.GetDataSet(Application.Database.OLEDBConnection,
                                                                       SQL, Application.Database.CommandTimeOut,
                                                                       False, Application.Database.OLEDBTransaction, False, 0)

            End If
        End If

        ' Callers must handle Nothing. It is returned only when both query attempts above produced
        ' no DataSet.
        If _TMPDataset Is Nothing Then
            Return Nothing
        Else
            '#### Spezielle Anpassungen für Rückgabewerte ##############################

            Select Case ComboDatasetTyp
                ' Only Tables(0) is post-processed in every Case below.
                Case eComboDatasetTyp.Literatur
                    ' Where an author is present, Titel is shown as "Autor: Titel". Example: "A"
                    ' and "T" give "A: T". Without an author the title stays unchanged.
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' Rows without an author keep Titel exactly as loaded. When an author
                        ' exists, both author and title are trimmed before they are joined.
                        If NZ(r("Autor"), "").ToString.Trim <> "" Then r("Titel") = NZ(r("Autor"), "").ToString.Trim & ": " & NZ(r("Titel"), "").ToString.Trim
                    Next
                Case eComboDatasetTyp.FFHLRT
                    ' The column is added before the loop so that each row can be assigned in it.
                    _TMPDataset.Tables(0).Columns.Add("HasBewertungen", System.Type.GetType("System.Int32"))
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' The code goes in brackets in front of the name. Example: "1234" and
                        ' "Name" give "[1234] Name". An empty code still leaves "[] ".
                        r("Bezeichnung") = "[" & NZ(r("CodeFFH"), "").ToString.Trim & "] " & NZ(r("Bezeichnung"), "").ToString.Trim
                        ' HasBewertungen is 1 when at least one assessment exists for the habitat
                        ' type, otherwise 0, so the combo box can mark those rows.
                        If NZ(r("Anzahl_Bewertungen"), 0) > 0 Then
                            r("HasBewertungen") = 1
                        Else
                            r("HasBewertungen") = 0
                        End If
                    Next
                Case eComboDatasetTyp.FFHUGs, eComboDatasetTyp.FFHUGsUndManagementOrte
                    ' The test compares trimmed, lower-cased texts, so an ID differing from the
                    ' name only in case or spaces adds nothing.
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' The BfN ID is appended only when it is set and differs from the name,
                        ' ignoring case and surrounding spaces. Example: "Aue" with "X1" gives
                        ' "Aue (X1)", but an ID equal to the name adds nothing.
                        If NZ(r("ID_Ort_FFH_BFN"), "").ToString.Trim <> "" AndAlso NZ(r("ID_Ort_FFH_BFN"), "").ToString.Trim.ToLower <> NZ(r("Ortsbezeichnung"), "").ToString.Trim.ToLower Then
                            r("Ortsbezeichnung") = r("Ortsbezeichnung").ToString.Trim & " (" & NZ(r("ID_Ort_FFH_BFN"), "").ToString.Trim & ")"

                        End If
                    Next
                Case eComboDatasetTyp.ArtenTyp
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' The description is appended in brackets whenever it differs from the
                        ' type text, ignoring case and surrounding spaces.
                        If NZ(r("Beschreibung"), "").ToString.Trim.ToLower <> NZ(r("ArtenTyp"), "").ToString.Trim.ToLower Then
                            ' Example: "Gast" with description "Gastart" gives "Gast (Gastart)",
                            ' while "gast" with "Gast " stays unchanged.
                            r("ArtenTyp") = NZ(r("ArtenTyp"), "").ToString.Trim & " (" & NZ(r("Beschreibung"), "").ToString.Trim & ")"
                        End If
                    Next
                Case eComboDatasetTyp.CheckGroups
                    ' The prefix is added on every load, because the text is rebuilt from the
                    ' query each time.
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' Every check group is shown with the same prefix in front of its name.
                        r("CheckGroup") = "Standard Datenprüfung: " & NZ(r("CheckGroup"), "").ToString
                    Next
                Case eComboDatasetTyp.BirdBase_ZentraleAdressierung
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' Replace is case-sensitive and changes every occurrence. Example: "Person
                        ' A" becomes "Zentrale A".
                        r("ItemValue") = NZ(r("ItemValue"), "").ToString.Replace("Person", "Zentrale")
                    Next
                Case eComboDatasetTyp.Gebiete_ListView
                    ' Flag_Group_Sort is not part of the query. It is added here and filled for
                    ' every row in the loop below.
                    _TMPDataset.Tables(0).Columns.Add("Flag_Group_Sort", System.Type.GetType("System.Boolean"))

                    ' The removal pass runs before the formatting pass, so the removed row never
                    ' gets SynonymeNummer or Flag_Group_Sort.
                    For Each r In _TMPDataset.Tables(0).Rows
                        If GUID_Equal(NZ(r("GUID_Ort"), "").ToString, "{B9EE646A-4AC4-496F-A132-85005102F8EC}") Then
                            ' Removing a row from Rows while For Each is walking it would break
                            ' the enumeration. Exit For stops right after the single removal, so
                            ' only the first matching row is removed.
                            _TMPDataset.Tables(0).Rows.Remove(r)
                            Exit For
                        End If
                    Next
                    ' SynonymeNummer joins the non-blank values of Synonyme and Nummer with " / ".
                    ' Example: "Alter Name" and "17" give "Alter Name / 17"; if only one is filled
                    ' it appears alone; if neither is filled the result is "".
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' Cleared for each row, so SynonymeNummer never carries text from the
                        ' previous row.
                        sb.Clear()
                        tmpVal = NZ(r("Synonyme"), "")
                        If tmpVal.Trim <> "" Then sb.Append(tmpVal)
                        tmpVal = NZ(r("Nummer"), "")
                        If tmpVal.Trim <> "" Then
                            If sb.Length > 0 Then sb.Append(" / ")
                            sb.Append(tmpVal)
                        End If

                        ' SynonymeNummer was selected as an empty placeholder and is filled only
                        ' here.
                        r("SynonymeNummer") = sb.ToString

                        ' Flag_Group_Sort is True only for group rows whose ID_Verwendung is -1 or
                        ' -2. A missing ID_Verwendung counts as 0 and gives False. Rows with -2
                        ' appear only when _IncludeDisabled allowed them into the query.
                        If CBool(r("Flag_Group")) Then
                            ' Flag_Group_Sort is assigned in every path below, so no row is left
                            ' without a value in the new column.
                            Dim i As Integer = NZ(r("ID_Verwendung"), 0)
                            Select Case i
                                Case -2
                                    r("Flag_Group_Sort") = True
                                Case -1
                                    r("Flag_Group_Sort") = True
                                Case Else
                                    r("Flag_Group_Sort") = False
                            End Select
                        Else
                            ' Rows that are not groups always get False, whatever their
                            ' ID_Verwendung.
                            r("Flag_Group_Sort") = False
                        End If
                    Next
                Case eComboDatasetTyp.FFHArten
                    ' HasBewertungen is 1 when the species has at least one assessment in the
                    ' count selected above, otherwise 0.
                    _TMPDataset.Tables(0).Columns.Add("HasBewertungen", System.Type.GetType("System.Int32"))
                    ' Same rule as for FFHLRT: any positive count gives 1.
                    For Each r In _TMPDataset.Tables(0).Rows
                        If NZ(r("Anzahl_Bewertungen"), 0) > 0 Then
                            r("HasBewertungen") = 1
                        Else
                            r("HasBewertungen") = 0
                        End If
                    Next

                Case eComboDatasetTyp.AdministrativeEinheiten
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' Reset for each row, so a non-numeric ID cannot inherit the previous
                        ' row's type text.
                        tmpVal = ""
                        ' The region type text is looked up only for numeric IDs. A NULL or
                        ' non-numeric ID leaves Regiontyp empty, so CType never sees an invalid
                        ' value.
                        If NORNERIO.Standard.BaseClasses.clsGlobalFunctions.IsNumber(NZ(r("ID_Regiontyp"), "")) Then tmpVal = GetEnumDescription(CType(NZ(r("ID_Regiontyp"), 0), eRegionTyp))
                        ' Every row gets a value here, so the placeholder column is filled in
                        ' full.
                        r("Regiontyp") = tmpVal
                    Next

                Case eComboDatasetTyp.Beobachter, eComboDatasetTyp.BatBase_Beringer, eComboDatasetTyp.BatBase_BeringerUndFinder,
                     eComboDatasetTyp.BirdBase_Beringer, eComboDatasetTyp.BirdBase_BeringerUndFinder, eComboDatasetTyp.BirdBase_Zentralen,
                     eComboDatasetTyp.BirdBase_BeringerGruppen
                    For Each r In _TMPDataset.Tables(0).Rows
                        ' The stored ID_Personentyp is converted to ePersonentyp so the Select
                        ' below can compare it with the enum members.
                        Dim pType As ePersonentyp = NZ(r("ID_Personentyp"), 0)
                        Select Case pType
                            ' A central office is shown as "Zentrale: Beobachter", falling back to
                            ' Institution when Beobachter is blank. When both are blank only the
                            ' Zentrale text remains. Other person types keep Beobachter as loaded.
                            Case ePersonentyp.BirdBase_Zentrale
                                tmpVal = NZ(r("Zentrale"), "")
                                If NZ(r("Beobachter"), "").ToString.Trim <> "" Then
                                    tmpVal &= ": " & NZ(r("Beobachter"), "").ToString.Trim
                                ElseIf NZ(r("Institution"), "").ToString.Trim <> "" Then
                                    tmpVal &= ": " & NZ(r("Institution"), "").ToString.Trim
                                End If
                                ' Example: Zentrale "Z", a blank Beobachter and Institution "Inst"
                                ' give "Z: Inst".
                                r("Beobachter") = tmpVal
                        End Select

                        ' This runs after the central-office rewrite above, so BeobachterBirdBase
                        ' already contains that prefix.
                        Select Case Application.Version.AppEdition
                            ' Only the BirdBase edition fills BeobachterBirdBase. In other
                            ' editions it stays as the empty text selected by the query.
                            Case eAppEdition.BirdBase
                                sb.Clear()
                                ' Example: Beobachter "Muster", Anrede "Herr Dr." and Ort "Stadt"
                                ' give "Muster, Dr. (Stadt)".
                                sb.Append(r("Beobachter"))
                                If NZ(r("Anrede"), "").ToString.Trim <> "" Then
                                    tmpVal = NZ(r("Anrede"), "").ToString.Trim
                                    ' "Herr" and "Frau" are removed anywhere in the salutation,
                                    ' and only the rest is appended. Example: "Herr Dr." leaves
                                    ' "Dr.", giving "Name, Dr.", while a bare "Frau" adds nothing.
                                    tmpVal = tmpVal.Replace("Herr", "").Replace("Frau", "").Trim
                                    If tmpVal <> "" Then sb.Append(", " & tmpVal)
                                End If
                                If NZ(r("Ort"), "").ToString.Trim <> "" Then
                                    ' Brackets inside Ort are removed before Ort is wrapped in
                                    ' brackets, so the result never shows nested brackets.
                                    ' Example: "(Stadt)" gives "Name (Stadt)".
                                    tmpVal = NZ(r("Ort"), "").ToString.Replace("(", "").Replace(")", "").Trim
                                    sb.Append(" (" & tmpVal & ")")
                                End If
                                ' Beobachter itself is not changed by this block, only the
                                ' separate BirdBase display column.
                                r("BeobachterBirdBase") = sb.ToString
                        End Select
                    Next

            End Select

            ' For taxa that carry a valid name, the valid name is appended to each display column.
            ' Example: Art_Deutsch "Art A" with Art_Deutsch_Valid "Art B" becomes "Art A (gültig:
            ' Art B)". Each pair is checked with ColumnContains because the query only selects a
            ' pair when an option or the display mode needs it.
            Select Case ComboDatasetTyp
                ' The same eight types as the query branch. The three types folded in at the start
                ' reach this Case through the rewritten value.
                Case eComboDatasetTyp.FFHArten,
                     eComboDatasetTyp.Pflanzen, eComboDatasetTyp.Pilze, eComboDatasetTyp.Fische, eComboDatasetTyp.Wirbellose, eComboDatasetTyp.Saeugetiere, eComboDatasetTyp.Voegel,
                     eComboDatasetTyp.Amphibien_Reptilien
                    ' Each pair is checked separately for each row, so a row only gets suffixes
                    ' for the pairs the query selected.
                    For Each r In _TMPDataset.Tables(0).Rows
                        If ColumnContains(_TMPDataset.Tables(0), "Art_Deutsch") AndAlso ColumnContains(_TMPDataset.Tables(0), "Art_Deutsch_Valid") Then
                            tmpVal = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_Deutsch_Valid")), "")
                            ' Only the emptiness test trims. The valid name is appended as loaded.
                            ' Example: "Art A" with valid name "Art B" becomes "Art A (gültig: Art
                            ' B)".
                            If tmpVal.Trim <> "" Then r(ColumnName(_TMPDataset.Tables(0), "Art_Deutsch")) = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_Deutsch")), "") & " (gültig: " & tmpVal & ")"
                        End If

                        ' The scientific pair is present in every display mode except Art_Deutsch,
                        ' so this suffix is the one most often applied.
                        If ColumnContains(_TMPDataset.Tables(0), "Art_Wissenschaftlich") AndAlso ColumnContains(_TMPDataset.Tables(0), "Art_Wissenschaftlich_Valid") Then
                            tmpVal = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_Wissenschaftlich_Valid")), "")
                            If tmpVal.Trim <> "" Then r(ColumnName(_TMPDataset.Tables(0), "Art_Wissenschaftlich")) = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_Wissenschaftlich")), "") & " (gültig: " & tmpVal & ")"
                        End If

                        ' The subgenus pair is selected only by its search option or the two
                        ' subgenus display modes.
                        If ColumnContains(_TMPDataset.Tables(0), "Art_Subgenus") AndAlso ColumnContains(_TMPDataset.Tables(0), "Art_Subgenus_Valid") Then
                            tmpVal = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_Subgenus_Valid")), "")
                            If tmpVal.Trim <> "" Then r(ColumnName(_TMPDataset.Tables(0), "Art_Subgenus")) = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_Subgenus")), "") & " (gültig: " & tmpVal & ")"
                        End If

                        ' The BirdBase name pair is selected only by its search option or the
                        ' Art_BirdBase display mode.
                        If ColumnContains(_TMPDataset.Tables(0), "Art_BirdBase") AndAlso ColumnContains(_TMPDataset.Tables(0), "Art_BirdBase_Valid") Then
                            tmpVal = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_BirdBase_Valid")), "")
                            If tmpVal.Trim <> "" Then r(ColumnName(_TMPDataset.Tables(0), "Art_BirdBase")) = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_BirdBase")), "") & " (gültig: " & tmpVal & ")"
                        End If

                        ' The last pair follows the same rule. A row whose *_Valid value is NULL
                        ' or blank keeps its name unchanged.
                        If ColumnContains(_TMPDataset.Tables(0), "Art_German") AndAlso ColumnContains(_TMPDataset.Tables(0), "Art_German_Valid") Then
                            tmpVal = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_German_Valid")), "")
                            If tmpVal.Trim <> "" Then r(ColumnName(_TMPDataset.Tables(0), "Art_German")) = NZ(r(ColumnName(_TMPDataset.Tables(0), "Art_German")), "") & " (gültig: " & tmpVal & ")"
                        End If

                    Next
            End Select
            ' Species types have had their valid-name suffixes added at this point, and the other
            ' types have had their adjustments from the first Select above.
            Return _TMPDataset
        End If

    End Function

#End Region

End Class
