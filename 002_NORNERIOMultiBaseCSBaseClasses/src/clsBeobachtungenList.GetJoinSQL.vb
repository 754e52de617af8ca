' Builds the FROM clause of the observation query: it starts at tblDaten and appends LEFT OUTER
' JOINs to lookup tables, always in the same order, and returns the text beginning with " FROM ".
' A fixed block of joins is always added, and Duplikate mode adds one more for the current user.
' When the database is not Access, further joins are added, most of them only when IsFieldInclude
' reports the matching field, and five DBMS values also get the configured filter tables. On an
' OLEDB connection that resolves to Access, the joins are wrapped in nested parentheses and
' shortened to LEFT JOIN at the end.
Imports System.Text
Imports NORNERIO.MultiBaseCS.Tables.BaseClasses
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.GIS.BaseClasses

Partial Public Class clsBeobachtungenList

    Private Function GetJoinSQL(ByVal FilterModus As clsBeobachtungenList.eFilterModus) As String
        ' Assigned only when an OLEDB connection exists; it is looked up again at the end instead
        ' of being reused, so both Access checks depend on the same connection state.
        Dim objAS As NORNERIO.Standard.BaseClasses.Enums.eDBMS

        ' Everything is appended in order because later ON conditions refer to aliases joined
        ' earlier, such as tblArten, tblDatenZusatz, tblGeometrie, tblLockStatus and
        ' tblRingnummerAlias.
        Dim strSQL As New StringBuilder

        'OLEDB / ODBC
        Dim Slash As String = ""
        ' Both strings stay empty unless the connection is Access, so on every other DBMS the
        ' fixed joins are emitted with no parentheses at all.
        Dim SlashEnd As String = ""

        ' Access is detected from the OLEDB connection here, while the optional join blocks below
        ' check Me._App.Database.DBMS, a separate value.
        If Not Me._App.Database.OLEDBConnection Is Nothing Then
            objAS = Me._App.NetObjects.Access.DBMS(Me._App.Database.OLEDBConnection)

            Select Case objAS
                ' Access needs each join after the first wrapped as "(A JOIN B ON ...) JOIN C".
                ' The opening run must therefore match the number of SlashEnd uses: 23 in the
                ' fixed block, plus the Duplikate join.
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess
                    'WHERE MUSS in Klammern  
                    'geht nur mit dieser Anzahl von Klammern .... sind aber sinnlose Klammern nur wegen Access ....
                    'ist aber noch kritisch! hier werden auch Bedingungen dazugemixt, die später im FilterMode hinzugefügt werden!!

                    Slash = "((((((((((((((((((((((("
                    ' SlashEnd closes one parenthesis opened in Slash and goes in front of each
                    ' join after the first, so adding or removing a fixed join means changing the
                    ' length of the opening run too.
                    SlashEnd = ") "

                    ' The Duplikate join below starts with one more SlashEnd, so one extra opening
                    ' parenthesis is needed in this mode only to keep the counts balanced.
                    If FilterModus = eFilterModus.Duplikate Then
                        Slash &= "("
                    End If
            End Select
        End If




        'ANFANG MASTER 
        strSQL.Append(" FROM " & Slash & "tblDaten ")

        ' tblArten is joined first because later conditions use it: the red-list, group, parent
        ' and Secundum/Artentyp joins all refer to tblArten.ID_Art or its columns.
        strSQL.Append("LEFT OUTER JOIN tblArten ON tblDaten.ID_Art=tblArten.ID_Art ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblArtenRLStand ON tblArten.ID_Art=tblArtenRLStand.ID_Art ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe=tblArtengruppen.ID_Gruppe ")

        ' TabArtenParent resolves to the parent taxon only when ID_TaxaStatus is 2. For example, a
        ' row with ID_TaxaStatus=2 and ID_Parent=17 joins species 17; any other status joins the
        ' species row itself.
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblArten TabArtenParent ON CASE WHEN tblArten.ID_TaxaStatus=2 THEN tblArten.ID_Parent ELSE tblArten.ID_Art END = TabArtenParent.ID_Art ")

        ' tblDatenZusatz has to be in the fixed block because the optional UserRefList joins
        ' further down take their IDs from its columns.
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblDatenZusatz ON tblDaten.GUID_Daten=tblDatenZusatz.GUID_Daten ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblAufnahme ON tblDaten.GUID_Group=tblAufnahme.GUID_Aufnahme ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblAtlas ON tblDaten.GUID_Atlas=tblAtlas.GUID_Atlas ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblHerkunft ON tblDaten.GUID_Herkunft=tblHerkunft.GUID_Herkunft ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblSammlung ON tblDaten.GUID_Sammlung=tblSammlung.GUID_Sammlung ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblBeobachter ON tblDaten.GUID_Beobachter=tblBeobachter.GUID_Beobachter ")
        ' tblBeobachter is joined three times under different aliases, one per role column in
        ' tblDaten, so each role can be selected separately.
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblBeobachter tblBestimmer ON tblDaten.GUID_Bestimmer=tblBestimmer.GUID_Beobachter ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblBeobachter tblGeprueftVon ON tblDaten.GUID_GeprueftVon=tblGeprueftVon.GUID_Beobachter ")

        ' The lock status is joined by the record GUID through GUID_Item, and the next join reads
        ' its ID_Locktype. The order of these two lines therefore matters.
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblLockStatus ON tblDaten.GUID_Daten=tblLockStatus.GUID_Item ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblUserRefList ON tblLockStatus.ID_Locktype=tblUserRefList.ID_URef ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblEinheiten ON tblDaten.ID_Einheit=tblEinheiten.ID_Einheit ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblVerhalten ON tblDaten.ID_Verhalten=tblVerhalten.ID_Verhalten ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblReproduktion ON tblDaten.ID_Reproduktion=tblReproduktion.ID_Reproduktion ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblNachweistyp ON tblDaten.ID_Nachweistyp=tblNachweistyp.ID_Nachweistyp ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblKategorie ON tblDaten.ID_Kategorie=tblKategorie.ID_Kategorie ")
        ' tblGeometrie is joined by GUID_Ort. The optional Betreuer, Paechter, Bearbeiter and
        ' Eigentuemer joins and the location lookups below refer to this alias.
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblGeometrie ON tblDaten.GUID_Ort=tblGeometrie.GUID_Ort ")

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblDatenbankherkunft ON tblDaten.GUID_Datenbankherkunft=tblDatenbankherkunft.GUID_Datenbankherkunft ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblQualitaet ON tblDaten.ID_Qualitaet=tblQualitaet.ID_Qualitaet ")
        'ID_Art_Negativnachweis z.B. Dachs, nur gefälltes Habitatholz!

        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblArten TabNegativnachweis ON tblDaten.ID_Art_Negativnachweis=TabNegativnachweis.ID_Art ")
        strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblArten TabNichtKartiert ON tblDaten.ID_Art_NichtKartiert=TabNichtKartiert.ID_Art ")


        ' Only the Duplikate mode adds a join here. Every other filter mode leaves the clause
        ' unchanged at this point.
        Select Case FilterModus
            Case eFilterModus.Duplikate
                ' The current user's ID is written into the ON condition, so duplicate entries of
                ' other users do not match. A tblDaten row with no entry for this user still
                ' appears, with NULL duplicate columns.
                strSQL.Append(SlashEnd & "LEFT OUTER JOIN tblDatenDuplikate ON tblDaten.GUID_Daten=tblDatenDuplikate.GUID_Daten " _
                                  & "AND tblDatenDuplikate.ID_User=" & Me._App.User.ID_User & " " _
                             )
        End Select

        ' Nothing from here to the filter-table block carries SlashEnd, so these joins are added
        ' only when the DBMS is not Access, where no parenthesis balancing is needed.
        If Not Me._App.Database.DBMS = Enums.eDBMS.eAccess Then
            ' This join is added unconditionally for non-Access databases, restricted to detail
            ' rows with ID_UF=3 in the ON condition, unlike the field-dependent joins that follow.
            strSQL.Append("LEFT OUTER JOIN tblDetails TabDummyArt ON tblDaten.GUID_Daten=TabDummyArt.GUID_Daten AND TabDummyArt.ID_UF=3 ")

            ' Each optional lookup is joined only when IsFieldInclude reports its field, which
            ' keeps unused tables out of the query.
            If CBool(Me.IsFieldInclude("Besatz")) Then
                strSQL.Append("LEFT OUTER JOIN tblBesatz ON tblDaten.ID_Besatz=tblBesatz.ID_Besatz ")
            End If


            'Metadaten
            If CBool(Me.IsFieldInclude("Verwendung")) Then
                strSQL.Append("LEFT OUTER JOIN tblVerwendung ON tblDaten.ID_Verwendung=tblVerwendung.ID_Verwendung ")
            End If
            If CBool(Me.IsFieldInclude("Herausgabegenauigkeit")) Then
                strSQL.Append("LEFT OUTER JOIN tblHerausgabegenauigkeit ON tblDaten.ID_Herausgabegenauigkeit=tblHerausgabegenauigkeit.ID_Herausgabegenauigkeit ")
            End If
            If CBool(Me.IsFieldInclude("Toleranz")) Then
                strSQL.Append("LEFT OUTER JOIN tblToleranz ON tblDaten.ID_Toleranz=tblToleranz.ID_Toleranz ")
            End If
            '/Metdaten 
            If CBool(Me.IsFieldInclude("Substratzustand")) Then
                strSQL.Append("LEFT OUTER JOIN tblSubstratzustand ON tblDaten.ID_Substratzustand=tblSubstratzustand.ID_Substratzustand ")
            End If
            If CBool(Me.IsFieldInclude("Substrat")) Then
                strSQL.Append("LEFT OUTER JOIN tblSubstrat ON tblDaten.ID_Substrat=tblSubstrat.ID_Substrat ")
            End If
            If CBool(Me.IsFieldInclude("Deckungsgrad")) Then
                strSQL.Append("LEFT OUTER JOIN tblDeckungsgrad ON tblDaten.ID_Deckungsgrad=tblDeckungsgrad.ID_Deckungsgrad ")
            End If

            If CBool(Me.IsFieldInclude("Traegerbaum")) Then
                strSQL.Append("LEFT OUTER JOIN tblArten tblTraegerbaum ON tblDaten.ID_Traegerbaum=tblTraegerbaum.ID_Art ")
            End If
            If CBool(Me.IsFieldInclude("Stadium")) Then
                strSQL.Append("LEFT OUTER JOIN tblStadium ON tblDaten.ID_Stadium=tblStadium.ID_Stadium ")
            End If

            If CBool(Me.IsFieldInclude("Schicht")) Then
                strSQL.Append("LEFT OUTER JOIN tblSchichten ON tblDaten.ID_Schicht=tblSchichten.ID_Schicht ")
            End If

            If CBool(Me.IsFieldInclude("Revierstatus")) Then
                strSQL.Append("LEFT OUTER JOIN tblRevierstatus ON tblDaten.ID_Revierstatus=tblRevierstatus.ID_Revierstatus ")
            End If
            If CBool(Me.IsFieldInclude("Quartiertyp")) Then
                strSQL.Append("LEFT OUTER JOIN tblQuartiertyp ON tblDaten.ID_Quartiertyp=tblQuartiertyp.ID_Quartiertyp ")
            End If
            If CBool(Me.IsFieldInclude("Material")) Then
                strSQL.Append("LEFT OUTER JOIN tblMaterial ON tblDaten.ID_Material=tblMaterial.ID_Material ")
            End If

            If CBool(Me.IsFieldInclude("Habitat")) Then
                strSQL.Append("LEFT OUTER JOIN tblHabitat ON tblDaten.ID_Habitat=tblHabitat.ID_Habitat ")
            End If
            If CBool(Me.IsFieldInclude("Wuchsstelle")) Then
                strSQL.Append("LEFT OUTER JOIN tblWuchsstelle ON tblDaten.ID_Wuchsstelle=tblWuchsstelle.ID_Wuchsstelle ")
            End If

            ' Or evaluates both calls, so the alter table is joined if either the definition or
            ' the abbreviation field is included. The paired checks further down work the same
            ' way.
            If CBool(Me.IsFieldInclude("Altersdefinition") Or Me.IsFieldInclude("AlterKuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblAlter ON tblDaten.ID_Alter=tblAlter.ID_Alter ")
            End If

            If CBool(Me.IsFieldInclude("Betreuer")) Then
                ' These four joins read their GUIDs from tblGeometrie rather than tblDaten, so
                ' they depend on the fixed tblGeometrie join above.
                strSQL.Append("LEFT OUTER JOIN tblBeobachter tblBetreuer ON tblGeometrie.GUID_Betreuer=tblBetreuer.GUID_Beobachter ")
            End If
            If CBool(Me.IsFieldInclude("Paechter")) Then
                strSQL.Append("LEFT OUTER JOIN tblBeobachter tblPaechter ON tblGeometrie.GUID_Paechter=tblPaechter.GUID_Beobachter ")
            End If
            If CBool(Me.IsFieldInclude("Bearbeiter")) Then
                strSQL.Append("LEFT OUTER JOIN tblBeobachter tblBearbeiter ON tblGeometrie.GUID_Bearbeiter=tblBearbeiter.GUID_Beobachter ")
            End If
            If CBool(Me.IsFieldInclude("Eigentuemer")) Then
                strSQL.Append("LEFT OUTER JOIN tblBeobachter tblEigentuemer ON tblGeometrie.GUID_Eigentuemer=tblEigentuemer.GUID_Beobachter ")
            End If

            If CBool(Me.IsFieldInclude("Besitzer")) Then
                ' tblUser is joined once without an alias for Besitzer and once as tblErsteller
                ' for the creator GUID.
                strSQL.Append("LEFT OUTER JOIN tblUser ON tblDaten.GUID_User=tblUser.GUID_User ")
            End If
            If CBool(Me.IsFieldInclude("Ersteller")) Then
                strSQL.Append("LEFT OUTER JOIN tblUser tblErsteller ON tblDaten.GUID_Creator=tblErsteller.GUID_User ")
            End If

            If CBool(Me.IsFieldInclude("Secundum")) Then
                ' Secundum and Artentyp are looked up through tblArten columns, not tblDaten.
                strSQL.Append("LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum=tblArtenSecundum.ID_Secundum ")
            End If

            'Taxonomie
            If CBool(Me.IsFieldInclude("Artentyp")) Then
                strSQL.Append("LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_ArtenTyp=tblArtenTyp.ID_ArtenTyp ")
            End If
            'Taxonomie
        End If
        ' From here on, the lookups mostly go to tblUserRefList, each under its own alias. This
        ' lets several reference values of one record be read side by side without alias clashes.
        If Not Me._App.Database.DBMS = Enums.eDBMS.eAccess Then

            '###NEU ab 4.9.6.06#############'-------------------------------------------------------------------------
            If CBool(Me.IsFieldInclude("Koerperseite")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Koerperseite ON tblDatenZusatz.ID_Koerperseite=tblURef_Koerperseite.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Verletzung")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Verletzung ON tblDatenZusatz.ID_Verletzung=tblURef_Verletzung.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("AktuellerZustand")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_AktuellerZustand ON tblDatenZusatz.ID_AktuellerZustand=tblURef_AktuellerZustand.ID_URef ")
            End If

            ' The BatBaseBiotop field is resolved from tblDatenZusatz.ID_Biotop.
            If CBool(Me.IsFieldInclude("BatBaseBiotop")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_BatBaseBiotop ON tblDatenZusatz.ID_Biotop=tblURef_BatBaseBiotop.ID_URef ")
            End If

            ' These four reference IDs come from tblDaten, while the surrounding UserRefList joins
            ' read tblDatenZusatz.
            If CBool(Me.IsFieldInclude("FundTyp")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_FundTyp ON tblDaten.ID_FundTyp=tblURef_FundTyp.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("GenauigkeitAnzahl")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_GenauigkeitAnzahl ON tblDaten.ID_GenauigkeitAnzahl=tblURef_GenauigkeitAnzahl.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("GenauigkeitDatum")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_GenauigkeitDatum ON tblDaten.ID_GenauigkeitDatum=tblURef_GenauigkeitDatum.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Nachweissicherheit")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Nachweissicherheit ON tblDaten.ID_Nachweissicherheit=tblURef_Nachweissicherheit.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Nachweissicherheit_Erst")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_NachweissicherheitErst ON tblDatenZusatz.ID_Nachweissicherheit_Erst=tblURef_NachweissicherheitErst.ID_URef ")
            End If

            ' BStatus_1 = ID_Fundzustand
            '           BStatus_2 = ID_Fundursache
            '           BStatus_3 = ID_Fundstatus
            '           BStatus_4 = ID_Bearbeitungsstatus

            If CBool(Me.IsFieldInclude("Fundzustand") Or Me.IsFieldInclude("FundzustandKuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Fundzustand ON tblDatenZusatz.ID_Fundzustand=tblURef_Fundzustand.ID_URef ")
            End If

            If CBool(Me.IsFieldInclude("Fundursache") Or Me.IsFieldInclude("FundursacheKuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Fundursache ON tblDatenZusatz.ID_Fundursache=tblURef_Fundursache.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Fundstatus") Or Me.IsFieldInclude("FundstatusKuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Fundstatus ON tblDatenZusatz.ID_Fundstatus=tblURef_Fundstatus.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Bearbeitungsstatus")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Bearbeitungsstatus ON tblDatenZusatz.ID_Bearbeitungsstatus=tblURef_Bearbeitungsstatus.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("BStatus1") Or Me.IsFieldInclude("BStatus1Kuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_BStatus1 ON tblDatenZusatz.ID_BStatus_1=tblURef_BStatus1.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("BStatus2") Or Me.IsFieldInclude("BStatus2Kuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_BStatus2 ON tblDatenZusatz.ID_BStatus_2=tblURef_BStatus2.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("BStatus3") Or Me.IsFieldInclude("BStatus3Kuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_BStatus3 ON tblDatenZusatz.ID_BStatus_3=tblURef_BStatus3.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("BStatus4") Or Me.IsFieldInclude("BStatus4Kuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_BStatus4 ON tblDatenZusatz.ID_BStatus_4=tblURef_BStatus4.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("VerifikationRing")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_VerifikationRing ON tblDatenZusatz.ID_VerifikationRing=tblURef_VerifikationRing.ID_URef ")
            End If

            ' Gewaessertyp joins its own table, while the remaining location attributes below are
            ' all looked up in tblUserRefList via tblGeometrie columns.
            If CBool(Me.IsFieldInclude("Gewaessertyp")) Then
                strSQL.Append("LEFT OUTER JOIN tblGewaessertyp ON tblGeometrie.ID_Gewaessertyp=tblGewaessertyp.ID_Gewaessertyp ")

            End If
            If CBool(Me.IsFieldInclude("Landschaftstyp")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Landschaftstyp ON tblGeometrie.ID_Landschaftstyp=tblURef_Landschaftstyp.ID_URef ")

            End If

            If CBool(Me.IsFieldInclude("Kastentyp")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Kastentyp ON tblGeometrie.ID_Kastentyp=tblURef_Kastentyp.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Einzugsgebiet")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Einzugsgebiet ON tblGeometrie.ID_Einzugsgebiet=tblURef_Einzugsgebiet.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Naturraum")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Naturraum ON tblGeometrie.ID_Naturraum=tblURef_Naturraum.ID_URef ")
            End If
            ' The Ortsstatus field maps to tblGeometrie.ID_Status, a column whose name differs
            ' from the field name.
            If CBool(Me.IsFieldInclude("Ortsstatus")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Ortsstatus ON tblGeometrie.ID_Status=tblURef_Ortsstatus.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("Biberrevierdetail")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_Biberrevierdetail ON tblGeometrie.ID_Biberrevierdetail=tblURef_Biberrevierdetail.ID_URef ")
            End If

        End If
        If Not Me._App.Database.DBMS = Enums.eDBMS.eAccess Then
            ' The ring number alias is joined for every non-Access query, filtered by
            ' ID_AliasTyp=523 in the ON condition. It must come before the two Sonderkennzeichen
            ' joins, which read its columns.
            strSQL.Append("LEFT OUTER JOIN tblRingnummerAlias ON tblDaten.GUID_Daten=tblRingnummerAlias.GUID_Daten AND ID_AliasTyp=523 ")

            If CBool(Me.IsFieldInclude("SonderkennzeichenInhalt") Or Me.IsFieldInclude("SonderkennzeichenInhaltKuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_SonderkennzeichenInh ON tblRingnummerAlias.ID_InhaltSonderkennzeichen=tblURef_SonderkennzeichenInh.ID_URef ")
            End If
            If CBool(Me.IsFieldInclude("SonderkennzeichenArt") Or Me.IsFieldInclude("SonderkennzeichenArtKuerzel")) Then
                strSQL.Append("LEFT OUTER JOIN tblUserRefList tblURef_SonderkennzeichenArt ON tblRingnummerAlias.ID_ArtSonderkennzeichen=tblURef_SonderkennzeichenArt.ID_URef ")
            End If
        End If

        ' Filter tables are joined only for these five products. For any other product they
        ' are left out.
        If Me._App.Database.DBMS = Enums.eDBMS.eOracle OrElse
           Me._App.Database.DBMS = Enums.eDBMS.ePostGreSQL OrElse
           Me._App.Database.DBMS = Enums.eDBMS.OleDB OrElse
           Me._App.Database.DBMS = Enums.eDBMS.eMySQL OrElse
           Me._App.Database.DBMS = Enums.eDBMS.eSQLServer _
           Then
            ' An empty or whitespace-only FilterTable means no filter join. Otherwise its name is
            ' inserted as-is as both table and qualifier, and rows are matched on GUID_Daten.
            If Not Me._App.Database.FilterTable.Trim = "" Then
                strSQL.Append("LEFT OUTER JOIN " & Me._App.Database.FilterTable & " ON tblDaten.GUID_Daten=" & Me._App.Database.FilterTable & ".GUID_Daten ")
            End If
            ' The location filter table works the same way but is matched on tblDaten.GUID_Ort
            ' instead of the record GUID.
            If Not Me._App.Database.FilterTableOrte.Trim = "" Then
                strSQL.Append("LEFT OUTER JOIN " & Me._App.Database.FilterTableOrte & " ON tblDaten.GUID_Ort=" & Me._App.Database.FilterTableOrte & ".GUID_Ort ")
            End If
        End If

        ' The Access check is repeated on the finished text, so the rewrite below also covers
        ' joins added in all earlier blocks.
        If Not Me._App.Database.OLEDBConnection Is Nothing Then
            objAS = Me._App.NetObjects.Access.DBMS(Me._App.Database.OLEDBConnection)

            Select Case objAS
                Case NORNERIO.Standard.BaseClasses.Enums.eDBMS.eAccess

                    ' Replace works on the whole builder, turning every LEFT OUTER JOIN into LEFT
                    ' JOIN. The parentheses and ON conditions stay untouched.
                    strSQL.Replace("LEFT OUTER JOIN", "LEFT JOIN")

            End Select
        End If

        ' The result starts with " FROM " and ends with a trailing space, so more SQL text can be
        ' appended directly.
        Return strSQL.ToString
    End Function

End Class
