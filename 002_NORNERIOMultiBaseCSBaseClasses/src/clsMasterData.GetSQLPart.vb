' Builds the FROM, JOIN and WHERE part of a query for the master-data kind held in _Type, and the
' caller puts its own column list in front of the returned text. GetSQLPart appends table and join
' text to one StringBuilder, adds fixed filters (mostly deletion flags), and merges the caller's
' where clause in its own parentheses. It then adapts the text to the database in use. In several
' kinds each join ends with the marker #)#. On Access the marker becomes a closing parenthesis,
' paired with opening parentheses inserted after FROM; on other databases it is removed. The
' species kinds set the shared fields _IsJoinArtenMemos, _IsJoinArtenTypen and
' _IsJoinArtenSecundum from the where clause, and SpezielleArtengruppe_Arten reads those fields
' without setting them. A last pass turns LEFT OUTER JOIN into LEFT JOIN when the OLE DB
' connection reports Access.
Option Explicit On
Option Strict On

Imports NORNERIO.MultiBaseCS.BaseClasses.modGlobals
Imports NORNERIO.MultiBaseCS.BaseClasses.clsEnums
Imports NORNERIO.Standard.BaseClasses
Imports NORNERIO.Standard.BaseClasses.Enums
Imports NORNERIO.Standard.BaseClasses.IO
Imports NORNERIO.Standard.GIS

Imports System.Text.RegularExpressions
Imports Syncfusion.Drawing
Imports System.Runtime.CompilerServices
Imports System.Text

Partial Public Class clsMasterData

    ''' <summary>
    ''' Returns text that begins with a space and FROM, never a SELECT list. sWhereClause is raw SQL
    ''' joined in by string concatenation, and an empty string adds no condition. In VB, Nothing
    ''' compares equal to "", so the branches that only test sWhereClause &lt;&gt; "" treat Nothing
    ''' as empty. The species branch calls Contains first, which throws on Nothing. A _Type value
    ''' that no Case lists leaves the builder empty, so the result is an empty string.
    ''' </summary>
    Private Function GetSQLPart(ByVal sWhereClause As String) As String

        ' All fragments go into this one builder. The Access rewrites call Replace on it, which
        ' edits the builder in place and returns the same instance, so reassigning oStringBuilder
        ' keeps it pointing at the same object.
        Dim oStringBuilder As New System.Text.StringBuilder

        ' Each Case writes the complete FROM ... WHERE text for one kind. The only Cases that
        ' write #)# markers are the species kinds, SpezielleArtengruppe, Beobachter, Herkunft and
        ' SpezielleArtengruppe_Arten, and only those rewrite parentheses for Access.
        Select Case _Type
            ' All species kinds listed here share one query over tblArten. Nothing in this branch
            ' filters by which kind was chosen, so any narrowing comes only through sWhereClause.
            Case eMasterData.Amphibien_Reptilien, eMasterData.Fische, eMasterData.Saeugetiere, eMasterData.Voegel, eMasterData.Wirbellose, eMasterData.Pflanzen, eMasterData.Pilze, eMasterData.AlleArten
                ' The optional joins are switched on by plain substring tests, so a clause that
                ' mentions tblArtenMemos makes that table part of the FROM text it refers to.
                ' Contains is case-sensitive, so TBLARTENMEMOS would not switch the join on. The
                ' flags are only set to True here and never cleared, so once set on this instance
                ' they stay on for later calls.
                If sWhereClause.Contains("tblArtenMemos") Then _IsJoinArtenMemos = True
                If sWhereClause.Contains("tblArtenTyp") Then _IsJoinArtenTypen = True
                If sWhereClause.Contains("tblArtenSecundum") Then _IsJoinArtenSecundum = True

                ' The next fragment begins with a space, so the text reads "FROM tblArten " with a
                ' trailing space. The Access rewrite below searches for exactly that text, so the
                ' leading space of the following fragment must stay.
                oStringBuilder.Append(" FROM tblArten")
                ' Each join here ends with #)#, which stands for one closing parenthesis. There
                ' are four fixed marked joins (category, red-list status, group and the parent
                ' self-join), plus one for each optional join. The Access prefix below must open
                ' the same number of parentheses, so adding or removing a marked join here needs
                ' the same change to sRVNested.
                oStringBuilder.Append(" INNER JOIN tblKategorie ON tblArten.ID_Kategorie = tblKategorie.ID_Kategorie#)#")
                oStringBuilder.Append(" LEFT OUTER JOIN tblArtenRLStand ON tblArten.ID_Art = tblArtenRLStand.ID_Art#)#")
                oStringBuilder.Append(" LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe = tblArtengruppen.ID_Gruppe#)#")

                'Für den Status 2 (Direktverweis) wird der Parent verknüpft, sonst die Art selbst
                oStringBuilder.Append(" LEFT OUTER JOIN tblArten tblArtenParent ON CASE WHEN tblArten.ID_TaxaStatus=2 THEN tblArten.ID_Parent ELSE tblArten.ID_Art END = tblArtenParent.ID_Art#)#")

                ' The self-join just above links a row with ID_TaxaStatus 2 and ID_Parent 120 to
                ' the species with ID_Art 120; any other status links the row to itself. The
                ' optional joins follow in a fixed order, and each one is written only when its
                ' flag is set, so the query stays small when the clause does not need them.
                If _IsJoinArtenMemos Then
                    oStringBuilder.Append(" LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art#)#")
                End If
                If _IsJoinArtenTypen Then
                    oStringBuilder.Append(" LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_Artentyp = tblArtenTyp.ID_Artentyp#)#")
                End If
                If _IsJoinArtenSecundum Then
                    oStringBuilder.Append(" LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum = tblArtenSecundum.ID_Secundum#)#")
                End If

                ' Species whose ID_Art appears as ID_Art_Old in tblDeletedArten are always
                ' dropped, whatever the caller passes. The caller's clause is added with AND
                ' inside its own parentheses, so a clause such as a=1 OR b=2 cannot bypass this
                ' filter.
                oStringBuilder.Append(" WHERE NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten) ")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

                ' Access needs every further join nested inside parentheses around the joins
                ' before it, as in FROM ((A JOIN B ON x) JOIN C ON y). The other databases accept
                ' the flat chain, so for them the markers are simply deleted.
                Select Case DBMS
                    Case eDBMS.eAccess
                        Dim sRVNested As String = ""
                        ' With only _IsJoinArtenMemos set, sRVNested becomes five opening
                        ' parentheses, and the builder holds five markers (four fixed joins plus
                        ' memos), so the pairs balance. Each further flag adds one of each.
                        sRVNested &= "(((("
                        If _IsJoinArtenMemos Then sRVNested &= "("
                        If _IsJoinArtenTypen Then sRVNested &= "("
                        If _IsJoinArtenSecundum Then sRVNested &= "("
                        ' Replace works on the whole builder, so the openings land directly after
                        ' FROM and before tblArten. The marker replacement then closes one level
                        ' after each ON condition, from the innermost join outward.
                        oStringBuilder = oStringBuilder.Replace("FROM tblArten ", "FROM " & sRVNested & "tblArten ")
                        oStringBuilder = oStringBuilder.Replace("#)#", ")")
                    Case Else
                        ' Outside Access the markers vanish and leave a plain chain of joins with
                        ' no extra parentheses.
                        oStringBuilder = oStringBuilder.Replace("#)#", "")
                End Select


            ' Artengruppe and most lookup tables below share one pattern: WHERE ((NOT flag=1),
            ' then optionally AND (clause), then a closing parenthesis. With clause x=1 the result
            ' is WHERE ((NOT tblArtengruppen.Flag_Deleted=1) AND (x=1)). NOT applies to the whole
            ' comparison, so a row whose Flag_Deleted is NULL gives an unknown result and is left
            ' out too.
            Case eMasterData.Artengruppe
                oStringBuilder.Append(" FROM tblArtengruppen")
                oStringBuilder.Append(" INNER JOIN tblKategorie ON tblArtengruppen.ID_Kategorie=tblKategorie.ID_Kategorie")
                oStringBuilder.Append(" WHERE ((NOT tblArtengruppen.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                ' This parenthesis closes the one opened after WHERE, and it must be appended
                ' whether or not a clause was added.
                oStringBuilder.Append(")")

            ' The special-group query is built differently for MySQL, for Access and for the
            ' remaining databases. Only the MySQL form involves the mapping table.
            Case eMasterData.SpezielleArtengruppe
                Select Case DBMS
                    Case eDBMS.eMySQL
                        oStringBuilder.Append(" FROM tblSpezielleArtengruppen")
                        ' The inner join returns one row per mapping row of a group and drops
                        ' groups that have no mapping row at all. The caller's clause can
                        ' therefore also filter on tblArtengruppenMapping columns.
                        oStringBuilder.Append(" INNER JOIN tblArtengruppenMapping ON tblSpezielleArtengruppen.ID_SpezielleGruppe = tblArtengruppenMapping.ID_SpezielleGruppe")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblKategorie ON tblSpezielleArtengruppen.ID_Kategorie = tblKategorie.ID_Kategorie")
                        If sWhereClause <> "" Then
                            oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                        End If
                        ' GROUP BY collapses the mapping rows back to one row per group, so a
                        ' group with three mapping rows appears once. GROUP BY has to follow WHERE
                        ' in SQL, which is why it is appended after the optional clause.
                        oStringBuilder.Append(" GROUP BY tblSpezielleArtengruppen.ID_SpezielleGruppe")
                    Case eDBMS.eAccess
                        oStringBuilder.Append(" FROM tblSpezielleArtengruppen")
                        ' On Access only the category join is written, with one marker.
                        oStringBuilder.Append(" LEFT OUTER JOIN tblKategorie ON tblSpezielleArtengruppen.ID_Kategorie = tblKategorie.ID_Kategorie#)#")
                        If sWhereClause <> "" Then
                            oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                        End If
                        ' One opening parenthesis matches the single marker, giving FROM
                        ' (tblSpezielleArtengruppen LEFT OUTER JOIN tblKategorie ON ...) WHERE
                        ' (...). The search text again relies on the space that starts the join
                        ' fragment.
                        Dim sRVNested As String = "("
                        oStringBuilder = oStringBuilder.Replace("FROM tblSpezielleArtengruppen ", "FROM " & sRVNested & "tblSpezielleArtengruppen ")
                        oStringBuilder = oStringBuilder.Replace("#)#", ")")
                    Case Else
                        oStringBuilder.Append(" FROM tblSpezielleArtengruppen")
                        ' The remaining databases get the same single join as Access, and the
                        ' marker is then removed.
                        oStringBuilder.Append(" LEFT OUTER JOIN tblKategorie ON tblSpezielleArtengruppen.ID_Kategorie = tblKategorie.ID_Kategorie#)#")
                        If sWhereClause <> "" Then
                            oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                        End If
                        oStringBuilder = oStringBuilder.Replace("#)#", "")
                End Select

            Case eMasterData.Atlas
                ' A single join needs no nesting parentheses on Access, so no marker is used. The
                ' left join keeps atlases whose ID_Owner has no entry under the alias
                ' tblOffiziellesElement.
                oStringBuilder.Append(" FROM tblAtlas")
                oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblOffiziellesElement ON tblAtlas.ID_Owner = tblOffiziellesElement.ID_URef")
                oStringBuilder.Append(" WHERE ((NOT tblAtlas.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")


            ' No deletion flag is tested for user SQL statements, so only the caller's clause
            ' filters them.
            Case eMasterData.Benutzerdefiniertes_SQL_Statement
                oStringBuilder.Append(" FROM tblUserSQL")

                'Workaround wegen der JoinSequenz bei MSAccess
                Select Case DBMS
                    ' The empty eAccess case adds nothing, so on Access only tblUserSQL is read,
                    ' and neither the column list nor the clause can use tblUser columns there.
                    Case eDBMS.eAccess
                    Case Else
                        ' Elsewhere the owner is joined as a left join, so statements without a
                        ' matching user row are still returned.
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUser ON tblUserSQL.ID_User = tblUser.ID_User")
                End Select

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                End If

            Case eMasterData.Beobachter
                oStringBuilder.Append(" FROM tblBeobachter")
                ' Beobachter has three marked joins: the owner entry, the lock status and the lock
                ' type.
                oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblOffiziellesElement ON tblBeobachter.ID_Owner = tblOffiziellesElement.ID_URef#)#")
                ' The entity number 3 sits in the ON clause, not in WHERE, so lock rows of other
                ' entities never join. Observers without a lock keep NULL lock columns instead of
                ' being dropped.
                oStringBuilder.Append(" LEFT OUTER JOIN tblLockStatus ON tblBeobachter.GUID_Beobachter = tblLockStatus.GUID_Item AND tblLockStatus.ID_Entity=3#)#")
                ' This join reads tblLockStatus.ID_LockType, so it must come after the lock-status
                ' join above.
                oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblAenderungsschutz ON tblLockStatus.ID_LockType = tblAenderungsschutz.ID_URef#)#")

                ' These extra joins depend on _App.Database.DBMS rather than on the DBMS value
                ' used elsewhere in this method, and they are written only for MySQL, PostgreSQL
                ' and Oracle. They carry no marker, so the Access parenthesis count stays at
                ' three, and on other databases their aliases are not available to the caller.
                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eMySQL, eDBMS.ePostGreSQL, eDBMS.eOracle
                        ' tblBeobachter is joined to itself twice, through GUID_VerweisBeobachter
                        ' and through GUID_Ansprechberinger. The two aliases allow both referenced
                        ' observers to be read in one row.
                        oStringBuilder.Append(" LEFT OUTER JOIN tblBeobachter tblBeobachterVerweis ON tblBeobachter.GUID_VerweisBeobachter=tblBeobachterVerweis.GUID_Beobachter")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblBeobachter tblBeobachterAnsprechberinger ON tblBeobachter.GUID_Ansprechberinger=tblBeobachterAnsprechberinger.GUID_Beobachter")
                        ' Several columns point into the shared list table tblUserRefList, so each
                        ' one gets its own alias. The ON conditions tell them apart.
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblBeringerStatus ON tblBeobachter.ID_BeringerStatus=tblBeringerStatus.ID_URef")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblBeringerAktivitaet ON tblBeobachter.ID_Aktivitaet=tblBeringerAktivitaet.ID_URef")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblBeringerMitteilungen ON tblBeobachter.ID_Mitteilung=tblBeringerMitteilungen.ID_URef")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblSprache ON tblBeobachter.ID_Sprache=tblSprache.ID_Sprache")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblAnrede ON tblBeobachter.ID_Anrede=tblAnrede.ID_URef")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblBeobachterAdressierung ON tblBeobachter.ID_Adressierung=tblBeobachterAdressierung.ID_URef")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblRegionen ON tblBeobachter.GUID_Region=tblRegionen.GUID_Region")
                End Select

                '5.4.4602 - Der Personentyp muss immer auch auf NULL abgefragt werden
                oStringBuilder.Append(" WHERE (NOT tblBeobachter.Flag_Deleted=1 AND (tblBeobachter.ID_Personentyp IS NULL OR tblBeobachter.ID_Personentyp <> 3)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                ' This closes the parenthesis opened right after WHERE.
                oStringBuilder.Append(")")

                Select Case DBMS
                    Case eDBMS.eAccess
                        Dim sRVNested As String = ""
                        ' Two plus one gives three openings for the three markers, for example
                        ' FROM (((tblBeobachter LEFT OUTER JOIN ...) LEFT OUTER JOIN ...) LEFT
                        ' OUTER JOIN ...) WHERE .... The self-join text JOIN tblBeobachter does
                        ' not match the search text, because the search starts with FROM.
                        sRVNested &= "(("
                        sRVNested &= "("
                        oStringBuilder = oStringBuilder.Replace("FROM tblBeobachter ", "FROM " & sRVNested & "tblBeobachter ")
                        oStringBuilder = oStringBuilder.Replace("#)#", ")")
                    Case Else
                        oStringBuilder = oStringBuilder.Replace("#)#", "")
                End Select


            Case eMasterData.BirdBase_Zentralen
                ' This reads the same table as Beobachter but without the owner and lock joins and
                ' without markers, so no Access rewrite follows.
                oStringBuilder.Append(" FROM tblBeobachter")

                Select Case _App.Database.DBMS
                    Case eDBMS.eMySQL, eDBMS.eMySQL, eDBMS.ePostGreSQL, eDBMS.eOracle
                        oStringBuilder.Append(" LEFT OUTER JOIN tblRegionen ON tblBeobachter.GUID_Region=tblRegionen.GUID_Region")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblSprache ON tblBeobachter.ID_Sprache=tblSprache.ID_Sprache")
                        oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblBeobachterAdressierung ON tblBeobachter.ID_Adressierung=tblBeobachterAdressierung.ID_URef")
                End Select

                ' IN (3) already leaves out rows whose person type is NULL; those rows go to
                ' Beobachter instead.
                oStringBuilder.Append(" WHERE (NOT tblBeobachter.Flag_Deleted=1 AND tblBeobachter.ID_Personentyp IN (3)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")


            Case eMasterData.Biotoptyp
                ' The option value is concatenated as literal text. If ID_Biotop is 5, the
                ' fragment reads FROM tblBiotopReferenz WHERE NOT Flag_Deleted=1 AND ID_Biotop=5,
                ' and any clause is then added with AND in its own parentheses.
                oStringBuilder.Append(" FROM tblBiotopReferenz WHERE NOT Flag_Deleted=1 AND ID_Biotop=" & _App.Optionen.Options.ID_Biotop)
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.Datenbankherkunft
                ' Kinds like this one have no fixed filter, so WHERE is written only when a clause
                ' is given, and an empty clause returns every row.
                oStringBuilder.Append(" FROM tblDatenbankherkunft")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                End If

            Case eMasterData.Einheit
                oStringBuilder.Append(" FROM tblEinheiten")
                oStringBuilder.Append(" WHERE ((NOT tblEinheiten.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Herkunft
                oStringBuilder.Append(" FROM tblHerkunft")
                ' There are four marked joins: the place geometry by GUID_Ort, the owner entry,
                ' the lock status for entity number 4, and the lock type reached through it.
                oStringBuilder.Append(" LEFT OUTER JOIN tblGeometrie ON tblHerkunft.GUID_Ort = tblGeometrie.GUID_Ort#)#")
                oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblOffiziellesElement ON tblHerkunft.ID_Owner = tblOffiziellesElement.ID_URef#)#")
                oStringBuilder.Append(" LEFT OUTER JOIN tblLockStatus ON tblHerkunft.GUID_Herkunft = tblLockStatus.GUID_Item AND tblLockStatus.ID_Entity=4#)#")
                oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblAenderungsschutz ON tblLockStatus.ID_LockType = tblAenderungsschutz.ID_URef#)#")
                oStringBuilder.Append(" WHERE ((NOT tblHerkunft.Flag_Deleted=1)")

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

                Select Case DBMS
                    Case eDBMS.eAccess
                        Dim sRVNested As String = ""
                        ' Four openings match the four markers. Unlike the species branch, no flag
                        ' can change this count.
                        sRVNested &= "(((("
                        oStringBuilder = oStringBuilder.Replace("FROM tblHerkunft ", "FROM " & sRVNested & "tblHerkunft ")
                        oStringBuilder = oStringBuilder.Replace("#)#", ")")
                    Case Else
                        oStringBuilder = oStringBuilder.Replace("#)#", "")
                End Select

            Case eMasterData.Merkmal
                ' Like Datenbankherkunft, this kind has no deletion filter.
                oStringBuilder.Append(" FROM tblMerkmal")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                End If

            Case eMasterData.Nachweistyp
                oStringBuilder.Append(" FROM tblNachweistyp")
                oStringBuilder.Append(" WHERE ((NOT tblNachweistyp.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Qualitaet
                oStringBuilder.Append(" FROM tblQualitaet")
                oStringBuilder.Append(" WHERE ((NOT tblQualitaet.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Reproduktionsstadium
                oStringBuilder.Append(" FROM tblReproduktion")
                oStringBuilder.Append(" WHERE ((NOT tblReproduktion.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Sammlung
                oStringBuilder.Append(" FROM tblSammlung")
                ' This is a single unmarked owner join, as for Atlas.
                oStringBuilder.Append(" LEFT OUTER JOIN tblUserRefList tblOffiziellesElement ON tblSammlung.ID_Owner = tblOffiziellesElement.ID_URef")
                oStringBuilder.Append(" WHERE ((NOT tblSammlung.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Toleranz
                oStringBuilder.Append(" FROM tblToleranz")
                oStringBuilder.Append(" WHERE ((NOT tblToleranz.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Verhalten
                oStringBuilder.Append(" FROM tblVerhalten")
                oStringBuilder.Append(" WHERE ((NOT tblVerhalten.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Vordefiniertes_Zusatzfeld
                oStringBuilder.Append(" FROM tblUserFields")
                ' A user field is listed only when both Flag_Deleted and Flag_Hidden hold a value
                ' other than 1. A NULL in either flag excludes the field.
                oStringBuilder.Append(" WHERE ((NOT tblUserFields.Flag_Deleted=1 AND NOT tblUserFields.Flag_Hidden=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Vordefiniertes_Zusatzfeld_Wert
                oStringBuilder.Append(" FROM tblUserRefList")
                ' The inner join drops values whose ID_UF has no field definition. Only the
                ' value's own deletion flag is tested, not the field's.
                oStringBuilder.Append(" INNER JOIN tblUserFields ON tblUserRefList.ID_UF = tblUserFields.ID_UF")
                oStringBuilder.Append(" WHERE ((NOT tblUserRefList.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Region
                'mit ISNULL() ist auch der Fall behandelt, dass immer wieder ein Leerwert in tblGeometrie bzw. tblDaten auftaucht, ohne dass dieser mit üblichen Mitteln wie SQL, MultiDBReplace() usw. wieder ausgemerzt werden könnte
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        ' UNION merges the region names from tblDaten and tblGeometrie and removes
                        ' duplicates, so a region found in both is listed once. Oracle stores ''
                        ' as NULL, so NVL maps NULL to a single space before comparing; this means
                        ' a value made of one space is dropped too.
                        oStringBuilder.Append(" FROM (SELECT DISTINCT Region FROM tblDaten UNION SELECT DISTINCT Region FROM tblGeometrie) A WHERE NOT NVL(A.Region,' ') = ' '")
                    Case eDBMS.ePostGreSQL
                        ' PostgreSQL keeps '' distinct from NULL, so COALESCE maps NULL to '' and
                        ' one comparison removes both.
                        oStringBuilder.Append(" FROM (SELECT DISTINCT Region FROM tblDaten UNION SELECT DISTINCT Region FROM tblGeometrie) A WHERE NOT COALESCE(A.Region,'') = ''")
                    Case Else
                        ' The remaining databases use the two-argument ISNULL for the same test.
                        ' The caller's clause applies to the derived table A, so it can only refer
                        ' to the Region column.
                        oStringBuilder.Append(" FROM (SELECT DISTINCT Region FROM tblDaten UNION SELECT DISTINCT Region FROM tblGeometrie) A WHERE NOT ISNULL(A.Region,'') = ''")
                End Select

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.Quelle
                'mit ISNULL() ist auch der Fall behandelt, dass immer wieder ein Leerwert in tblGeometrie bzw. tblDaten auftaucht, ohne dass dieser mit üblichen Mitteln wie SQL, MultiDBReplace() usw. wieder ausgemerzt werden könnte
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        ' Unlike Region, this reads tblDaten directly without DISTINCT, so a
                        ' source comes back once per row that holds it unless the caller's select
                        ' list removes repeats.
                        oStringBuilder.Append(" FROM tblDaten WHERE NOT NVL(Quelle,' ') = ' '")
                    Case eDBMS.ePostGreSQL
                        oStringBuilder.Append(" FROM tblDaten WHERE NOT COALESCE(Quelle,'') = ''")
                    Case Else
                        oStringBuilder.Append(" FROM tblDaten WHERE NOT ISNULL(Quelle,'') = ''")
                End Select

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.Gewaesser
                'mit ISNULL() ist auch der Fall behandelt, dass immer wieder ein Leerwert in tblGeometrie bzw. tblDaten auftaucht, ohne dass dieser mit üblichen Mitteln wie SQL, MultiDBReplace() usw. wieder ausgemerzt werden könnte
                Select Case _App.Database.DBMS
                    Case eDBMS.eOracle
                        ' Gewaesser follows the same NULL-or-empty rules as Quelle, but reads
                        ' tblGeometrie.
                        oStringBuilder.Append(" FROM tblGeometrie WHERE NOT NVL(Gewaesser,' ') = ' '")
                    Case eDBMS.ePostGreSQL
                        oStringBuilder.Append(" FROM tblGeometrie WHERE NOT COALESCE(Gewaesser,'') = ''")
                    Case Else
                        oStringBuilder.Append(" FROM tblGeometrie WHERE NOT ISNULL(Gewaesser,'') = ''")
                End Select

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.Literatur
                oStringBuilder.Append(" FROM tblLiteratur")
                ' Here the WHERE has no outer parentheses, but the clause below still gets its own
                ' pair, so any OR inside it stays bound.
                oStringBuilder.Append(" WHERE NOT tblLiteratur.Flag_Deleted=1")

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.User
                oStringBuilder.Append(" FROM tblUser")
                oStringBuilder.Append(" WHERE NOT tblUser.Flag_Deleted=1")

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.ActionLog
                ' Log tables have no fixed filter, so an empty clause returns the whole log.
                oStringBuilder.Append(" FROM tblLog")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                End If

            Case eMasterData.ErrorLog
                oStringBuilder.Append(" FROM tblErrorLog")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                End If

            Case eMasterData.SpezielleArtengruppe_Arten
                ' This branch reads the three join flags but never sets them from sWhereClause.
                ' Its optional joins appear only when the flags are already True when it runs, for
                ' example after a species query on the same instance whose clause named those
                ' tables.
                oStringBuilder.Append(" FROM tblArten")
                ' There are three fixed marked joins (category, group and red-list status) and no
                ' parent self-join, so the Access prefix below starts with three openings instead
                ' of four.
                oStringBuilder.Append(" INNER JOIN tblKategorie ON tblArten.ID_Kategorie = tblKategorie.ID_Kategorie#)#")
                oStringBuilder.Append(" LEFT OUTER JOIN tblArtengruppen ON tblArten.ID_Gruppe = tblArtengruppen.ID_Gruppe#)#")

                oStringBuilder.Append(" LEFT OUTER JOIN tblArtenRLStand ON tblArten.ID_Art = tblArtenRLStand.ID_Art#)#")

                If _IsJoinArtenMemos Then
                    oStringBuilder.Append(" LEFT OUTER JOIN tblArtenMemos ON tblArten.ID_Art = tblArtenMemos.ID_Art#)#")
                End If
                If _IsJoinArtenTypen Then
                    oStringBuilder.Append(" LEFT OUTER JOIN tblArtenTyp ON tblArten.ID_Artentyp = tblArtenTyp.ID_Artentyp#)#")
                End If
                If _IsJoinArtenSecundum Then
                    oStringBuilder.Append(" LEFT OUTER JOIN tblArtenSecundum ON tblArten.ID_Secundum = tblArtenSecundum.ID_Secundum#)#")
                End If
                ' ID_Art must be below 9999991 here, so species numbered 9999991 or higher never
                ' appear in this list, in addition to the deleted-species filter.
                oStringBuilder.Append(" WHERE tblArten.ID_Art < 9999991 AND NOT tblArten.ID_Art IN (SELECT ID_Art_Old FROM tblDeletedArten)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If


                Select Case DBMS
                    Case eDBMS.eAccess
                        Dim sRVNested As String = ""
                        ' With Memos and Secundum set, this gives five openings against five
                        ' markers: three fixed plus two optional.
                        sRVNested &= "((("
                        If _IsJoinArtenMemos Then sRVNested &= "("
                        If _IsJoinArtenTypen Then sRVNested &= "("
                        If _IsJoinArtenSecundum Then sRVNested &= "("
                        oStringBuilder = oStringBuilder.Replace("FROM tblArten ", "FROM " & sRVNested & "tblArten ")
                        oStringBuilder = oStringBuilder.Replace("#)#", ")")
                    Case Else
                        oStringBuilder = oStringBuilder.Replace("#)#", "")
                End Select

            Case eMasterData.Ortsdetails

                oStringBuilder.Append(" FROM tblGeometrieZusatzinfo")
                ' Place details leave out data type 99 and any deleted or hidden row. The
                ' parenthesis opened after WHERE is closed after the optional clause.
                oStringBuilder.Append(" WHERE (NOT tblGeometrieZusatzinfo.ID_Datentyp IN (99) AND NOT tblGeometrieZusatzinfo.Flag_Deleted=1 AND NOT tblGeometrieZusatzinfo.Flag_Hidden=1")

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Ortsdetail_Referenzen
                oStringBuilder.Append(" FROM tblGeometrieReferenzen")
                ' This WHERE is left open without outer parentheses, and the optional clause
                ' follows in its own pair.
                oStringBuilder.Append(" WHERE NOT tblGeometrieReferenzen.Flag_Deleted=1")

                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If

            Case eMasterData.Ortstyp
                oStringBuilder.Append(" FROM tblOrtstyp")
                oStringBuilder.Append(" WHERE ((NOT tblOrtstyp.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Quartiertyp
                oStringBuilder.Append(" FROM tblQuartiertyp")
                oStringBuilder.Append(" WHERE ((NOT tblQuartiertyp.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Stadium
                oStringBuilder.Append(" FROM tblStadium")
                oStringBuilder.Append(" WHERE ((NOT tblStadium.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Substrat
                oStringBuilder.Append(" FROM tblSubstrat")
                oStringBuilder.Append(" WHERE ((NOT tblSubstrat.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Substratzustand
                oStringBuilder.Append(" FROM tblSubstratzustand")
                oStringBuilder.Append(" WHERE ((NOT tblSubstratzustand.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Sprache
                oStringBuilder.Append(" FROM tblSprache")
                oStringBuilder.Append(" WHERE ((NOT tblSprache.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Wuchsstelle
                oStringBuilder.Append(" FROM tblWuchsstelle")
                oStringBuilder.Append(" WHERE ((NOT tblWuchsstelle.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Alter
                oStringBuilder.Append(" FROM tblAlter")
                oStringBuilder.Append(" WHERE ((NOT tblAlter.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Verletzung_Koerperseite
                ' From here many lists live in tblUserRefList and differ only by the ID_UF
                ' constant in their WHERE. Each Case fixes one value, so changing the number makes
                ' the Case read a different list.
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=45 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Verletzung_Aktueller_Zustand
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=47 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Verletzung_Art
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=46 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BatBase_Beringungszentralen
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=49 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BatBase_Ringfarben
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=48 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BatBase_Biotope
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=51 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Habitat
                ' Habitat uses its own table with the usual deletion-flag pattern rather than
                ' tblUserRefList.
                oStringBuilder.Append(" FROM tblHabitat")
                oStringBuilder.Append(" WHERE ((NOT tblHabitat.Flag_Deleted=1)")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.VorkommenNatürlicherFeinde
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=59 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.GenauigkeitAnzahl
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=64 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.GenauigkeitDatum
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=65 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.FundTyp
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=66 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.Nachweissicherheit
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=67 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Beobachter_Ausgeschieden
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=68 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_BeringerStatus
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=69 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Brieftypen
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=70 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Ringfarbe
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=71 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")


            Case eMasterData.BirdBase_Fundursachen
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=72 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Fundzustand
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=73 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Mitteilungen
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=74 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Ringmaterial
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=76 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_AliasTyp
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=89 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_BStatus_1
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=79 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_BStatus_2
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=80 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_BStatus_3
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=81 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_BStatus_4
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=82 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Sonderkennzeichen_Art
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=83 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=84 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Fundstatus
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=85 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Verifikation_Ring
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=86 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Verweistyp
                oStringBuilder.Append(" FROM tblUserRefList WHERE (ID_UF=87 AND NOT tblUserRefList.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.BirdBase_Ringserien
                ' Ring series are restricted by ID_AddIn 14, and no deletion flag is tested.
                oStringBuilder.Append(" FROM tblRingserien WHERE (ID_AddIn=14")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.GeographischeEinheiten
                ' Items are joined to their group entry in tblUserRefList through
                ' ID_GeographicItemGroup. The inner join drops items whose group has no entry, and
                ' only the item's own deletion flag is checked.
                oStringBuilder.Append(" FROM tblGeographicItems INNER JOIN tblUserRefList ON tblGeographicItems.ID_GeographicItemGroup=tblUserRefList.ID_URef WHERE (NOT tblGeographicItems.Flag_Deleted=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.FFHLRT
                ' The FFH tables test Flag_Deleted=0 instead of NOT Flag_Deleted=1, so a row
                ' counts only when the flag is exactly 0. A value of 2 or NULL excludes it here,
                ' while the NOT form would keep 2.
                oStringBuilder.Append(" FROM tblFFHLRT WHERE (Flag_Deleted=0")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.FFHKBS
                ' Only rows of project 1 are read. The inner join drops entries without a matching
                ' species and makes tblArten columns available to the caller's clause.
                oStringBuilder.Append(" FROM tblFFHKBS INNER JOIN tblArten ON tblFFHKBS.ID_Art=tblArten.ID_Art WHERE (tblFFHKBS.Flag_Deleted=0 AND tblFFHKBS.ID_Projekt=1")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.FFHKBSLRT
                ' The inner join to tblFFHLRT keeps only mappings whose ID_LRT exists, and only
                ' the mapping's own deletion flag is tested.
                oStringBuilder.Append(" FROM tblFFHKBSLRT INNER JOIN tblFFHLRT ON tblFFHKBSLRT.ID_LRT=tblFFHLRT.ID_LRT WHERE (tblFFHKBSLRT.Flag_Deleted=0")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" AND (" & sWhereClause & ")")
                End If
                oStringBuilder.Append(")")

            Case eMasterData.WorkerItems
                ' Worker items have no fixed filter.
                oStringBuilder.Append(" FROM tblWorkerItems")
                If sWhereClause <> "" Then
                    oStringBuilder.Append(" WHERE (" & sWhereClause & ")")
                End If

        End Select

        ' This runs after every Case, but only when an OLE DB connection exists; without one the
        ' text is returned unchanged. The database type comes from that connection, not from the
        ' DBMS value the branches above used.
        If _App.Database.OLEDBConnection IsNot Nothing Then
            Select Case _App.NetObjects.Access.DBMS(_App.Database.OLEDBConnection)
                Case eDBMS.eAccess
                    ' Replace edits the builder in place, so its return value is not needed. Every
                    ' LEFT OUTER JOIN in the builder, including any text taken from sWhereClause,
                    ' becomes LEFT JOIN.
                    oStringBuilder.Replace("LEFT OUTER JOIN", "LEFT JOIN")
            End Select
        End If

        ' The fragment still starts with a space. For Alter with an empty clause it reads " FROM
        ' tblAlter WHERE ((NOT tblAlter.Flag_Deleted=1))".
        Return oStringBuilder.ToString
    End Function

End Class
