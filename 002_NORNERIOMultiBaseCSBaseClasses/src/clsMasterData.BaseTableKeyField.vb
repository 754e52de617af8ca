' Maps the kind of master data an instance holds (_Type) to the database table behind it, and from
' that table derives whether rows may be edited, whether a visible flag applies and which column
' is the key. GetBaseTable is the central lookup: it builds a fresh clsTable for the kind or
' returns Nothing. CanEditData, HasVisibleFlag and KeyFieldName each first settle the kinds that
' have fixed answers, and only then ask that table. Many kinds share one table, mainly tblArten
' and tblUserRefList, so these fixed answers are what set the shared-table kinds apart. No state
' is kept here: every property reads _Type on each call, and each call that consults GetBaseTable
' builds a new table object.
Partial Public Class clsMasterData

    ''' <summary>
    ''' Each read constructs a new clsTable, so a caller that reads this property twice gets two
    ''' separate objects. Kinds with no case below reach Case Else and give Nothing; Quelle, Region
    ''' and Gewaesser are such kinds. The properties below turn Nothing into False or an empty key
    ''' name.
    ''' </summary>
    Public ReadOnly Property GetBaseTable As NORNERIO.MultiBaseCS.Tables.clsTable
        Get
            ' The seven species kinds from Amphibien_Reptilien through AlleArten all resolve to
            ' the same tblArten table, so the returned table cannot tell them apart; only _Type
            ' does.
            Select Case _Type
                Case clsEnums.eMasterData.Amphibien_Reptilien
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Fische
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Saeugetiere
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Voegel
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Wirbellose
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Pflanzen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Pilze
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.AlleArten
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                ' Artengruppe and SpezielleArtengruppe each have their own table, unlike
                ' SpezielleArtengruppe_Arten further down.
                Case clsEnums.eMasterData.Artengruppe
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArtengruppen)
                Case clsEnums.eMasterData.SpezielleArtengruppe
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblSpezielleArtengruppen)
                Case clsEnums.eMasterData.Atlas
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblAtlas)
                Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserSQL)
                Case clsEnums.eMasterData.Beobachter
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblBeobachter)
                Case clsEnums.eMasterData.Biotoptyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblBiotopReferenz)
                Case clsEnums.eMasterData.Datenbankherkunft
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblDatenbankherkunft)
                Case clsEnums.eMasterData.Einheit
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblEinheiten)
                Case clsEnums.eMasterData.Herkunft
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblHerkunft)
                Case clsEnums.eMasterData.Merkmal
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblMerkmal)
                Case clsEnums.eMasterData.Nachweistyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblNachweistyp)
                Case clsEnums.eMasterData.Qualitaet
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblQualitaet)
                Case clsEnums.eMasterData.Reproduktionsstadium
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblReproduktion)
                Case clsEnums.eMasterData.Sammlung
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblSammlung)
                Case clsEnums.eMasterData.Toleranz
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblToleranz)
                Case clsEnums.eMasterData.Verhalten
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblVerhalten)
                Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserFields)
                ' Vordefiniertes_Zusatzfeld_Wert shares tblUserRefList with the list kinds further
                ' down. Unlike them, it is not in the fixed False lists of CanEditData and
                ' HasVisibleFlag, and KeyFieldName does not give it "ID_URef". All three
                ' properties therefore use the table's own answers for this kind.
                Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.Literatur
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblLiteratur)
                Case clsEnums.eMasterData.User
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUser)
                Case clsEnums.eMasterData.ActionLog
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblLog)
                Case clsEnums.eMasterData.ErrorLog
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblErrorLog)
                ' SpezielleArtengruppe_Arten reads tblArten rather than tblSpezielleArtengruppen.
                ' KeyFieldName therefore gives it the fixed key "ID_Art", and CanEditData and
                ' HasVisibleFlag answer False for it without consulting the table.
                Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblArten)
                Case clsEnums.eMasterData.Stadium
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblStadium)
                Case clsEnums.eMasterData.Substrat
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblSubstrat)
                Case clsEnums.eMasterData.Substratzustand
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblSubstratzustand)
                Case clsEnums.eMasterData.Wuchsstelle
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblWuchsstelle)
                Case clsEnums.eMasterData.Quartiertyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblQuartiertyp)
                Case clsEnums.eMasterData.Ortstyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblOrtstyp)
                Case clsEnums.eMasterData.Ortsdetails
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblGeometrieZusatzinfo)
                Case clsEnums.eMasterData.Ortsdetail_Referenzen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblGeometrieReferenzen)
                Case clsEnums.eMasterData.Alter
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblAlter)
                ' From Verletzung_Aktueller_Zustand down to BirdBase_Verweistyp, each kind maps to
                ' the shared tblUserRefList, so the table alone cannot distinguish them. For every
                ' one of these kinds, CanEditData and HasVisibleFlag give a fixed False and
                ' KeyFieldName gives "ID_URef" without reading the table.
                Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.Verletzung_Art
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.Verletzung_Koerperseite
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)

                Case clsEnums.eMasterData.BatBase_Ringfarben
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BatBase_Beringungszentralen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BatBase_Biotope
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.Habitat
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblHabitat)
                Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.GenauigkeitAnzahl
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.GenauigkeitDatum
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.FundTyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.Nachweissicherheit
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_BeringerStatus
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Brieftypen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Ringfarbe
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Fundursachen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Fundzustand
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Mitteilungen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Ringmaterial
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_AliasTyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_BStatus_1
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_BStatus_2
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_BStatus_3
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_BStatus_4
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Fundstatus
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)
                Case clsEnums.eMasterData.BirdBase_Verweistyp
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblUserRefList)

                ' BirdBase_Zentralen reads the same tblBeobachter table as Beobachter. The two are
                ' told apart only by CanEditData, which ties editing of BirdBase_Zentralen to a
                ' user right instead of the table's CanEdit.
                Case clsEnums.eMasterData.BirdBase_Zentralen
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblBeobachter)
                ' BirdBase_Ringserien has its own table, yet CanEditData treats it exactly like
                ' BirdBase_Zentralen.
                Case clsEnums.eMasterData.BirdBase_Ringserien
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblRingserien)

                Case clsEnums.eMasterData.Sprache
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblSprache)

                Case clsEnums.eMasterData.GeographischeEinheiten
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblGeographicItems)

                ' WMS and WMTS each have their own configuration table. KeyFieldName gives them
                ' GUID-named keys directly, and both are fixed read-only and without visible flag
                ' in the properties below.
                Case clsEnums.eMasterData.WMS
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblConfigWMS)
                Case clsEnums.eMasterData.WMTS
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblConfigWMTS)

                Case clsEnums.eMasterData.FFHLRT
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblFFHLRT)

                Case clsEnums.eMasterData.FFHKBS
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblFFHKBS)

                Case clsEnums.eMasterData.FFHKBSLRT
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblFFHKBSLRT)

                Case clsEnums.eMasterData.WorkerItems
                    Return New NORNERIO.MultiBaseCS.Tables.clsTable(Tables.clsTables.eTables.tblWorkerItems)

                ' Every kind not named above ends here with Nothing, so each caller must test the
                ' result before using it, as the three properties below do.
                Case Else
                    Return Nothing
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Answers whether rows of this kind may be edited. The listed kinds get a fixed False; two
    ''' BirdBase kinds and User get a rights or login check; every other kind gets the CanEdit of
    ''' the table from GetBaseTable. The whole lookup sits in a Try with an empty Catch, so any
    ''' exception, for instance while reading _App, makes the property return False at the end
    ''' instead of reaching the caller.
    ''' </summary>
    Public ReadOnly Property CanEditData As Boolean
        Get
            Try
                Select Case _Type
                    Case clsEnums.eMasterData.SpezielleArtengruppe_Arten ' Muss in Spezielle Artengruppe wo abgelegt werden
                        Return False
                    Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
                        Return False
                    Case clsEnums.eMasterData.Verletzung_Art
                        Return False
                    Case clsEnums.eMasterData.Verletzung_Koerperseite
                        Return False
                    Case clsEnums.eMasterData.BatBase_Ringfarben
                        Return False
                    Case clsEnums.eMasterData.BatBase_Beringungszentralen
                        Return False
                    Case clsEnums.eMasterData.BatBase_Biotope
                        Return False
                    Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
                        Return False
                    Case clsEnums.eMasterData.GenauigkeitAnzahl
                        Return False
                    Case clsEnums.eMasterData.GenauigkeitDatum
                        Return False
                    Case clsEnums.eMasterData.FundTyp
                        Return False
                    Case clsEnums.eMasterData.GeographischeEinheiten
                        Return False
                    Case clsEnums.eMasterData.Nachweissicherheit
                        Return False
                    ' BirdBase_Ringserien and BirdBase_Zentralen are the only kinds whose answer
                    ' is read from UserRights. Both read AllowEditBirdBaseOrte, so that one right
                    ' governs both tables, and the tables' own CanEdit is never consulted for
                    ' them.
                    Case clsEnums.eMasterData.BirdBase_Ringserien
                        Return _App.UserRights.AllowEditBirdBaseOrte
                    Case clsEnums.eMasterData.BirdBase_Zentralen
                        Return _App.UserRights.AllowEditBirdBaseOrte
                    Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
                        Return False
                    Case clsEnums.eMasterData.BirdBase_BeringerStatus
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Brieftypen
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Ringfarbe
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Fundursachen
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Fundzustand
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Mitteilungen
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Ringmaterial
                        Return False
                    Case clsEnums.eMasterData.BirdBase_AliasTyp
                        Return False
                    Case clsEnums.eMasterData.BirdBase_BStatus_1
                        Return False
                    Case clsEnums.eMasterData.BirdBase_BStatus_2
                        Return False
                    Case clsEnums.eMasterData.BirdBase_BStatus_3
                        Return False
                    Case clsEnums.eMasterData.BirdBase_BStatus_4
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Fundstatus
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
                        Return False
                    Case clsEnums.eMasterData.BirdBase_Verweistyp
                        Return False

                    ' The map-service and FFH kinds are fixed read-only even though GetBaseTable
                    ' gives each of them its own table, so changing what those tables report for
                    ' CanEdit has no effect here.
                    Case clsEnums.eMasterData.WMS
                        Return False
                    Case clsEnums.eMasterData.WMTS
                        Return False
                    Case clsEnums.eMasterData.FFHLRT
                        Return False
                    Case clsEnums.eMasterData.FFHKBSLRT
                        Return False
                    Case clsEnums.eMasterData.FFHKBS
                        Return False
                    ' User rows need three conditions, checked in this order: the app type must be
                    ' Server, the current user's group must be one of the two listed, and login
                    ' must be in use. For example, a DatenbankAdmin_4 user on a Server app passes
                    ' the first two checks, but with UseLogin False still gets False at the last
                    ' one.
                    Case clsEnums.eMasterData.User
                        If _App.Version.AppType <> clsEnums.eAppType.Server Then Return False
                        Select Case _App.User.UserGroup
                            ' For these two groups the branch is empty, so nothing is returned
                            ' here and execution leaves the inner Select and goes on to the
                            ' UseLogin check. Any other group returns False at once.
                            Case clsEnums.eUserGroup.Benutzerverwaltung_0, clsEnums.eUserGroup.DatenbankAdmin_4
                            Case Else
                                Return False
                        End Select
                        If _App.UseLogin = False Then Return False
                        Return True
                    Case Else
                        ' Kinds without a fixed answer defer to their table. A Nothing table, as
                        ' for kinds missing from GetBaseTable, gives False.
                        Dim tTable = GetBaseTable
                        If tTable IsNot Nothing Then Return tTable.CanEdit
                        Return False
                End Select
            Catch ex As Exception
            End Try
            ' Reached only after the Catch has swallowed an exception, since every branch of the
            ' Select above returns a value.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Tells whether a visible flag applies to this kind. Listed kinds get fixed answers: Biotoptyp
    ''' is the single fixed True and every other listed kind is False. All remaining kinds take
    ''' HasFlagVisible from the GetBaseTable table. There is no Try here, so unlike CanEditData, an
    ''' exception while building or reading the table reaches the caller.
    ''' </summary>
    Public ReadOnly Property HasVisibleFlag As Boolean
        Get
            Select Case _Type
                Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
                    Return False
                Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
                    Return False
                Case clsEnums.eMasterData.Verletzung_Art
                    Return False
                Case clsEnums.eMasterData.Verletzung_Koerperseite
                    Return False
                Case clsEnums.eMasterData.BatBase_Ringfarben
                    Return False
                Case clsEnums.eMasterData.BatBase_Beringungszentralen
                    Return False
                Case clsEnums.eMasterData.BatBase_Biotope
                    Return False
                ' Quelle and Gewaesser have no table in GetBaseTable, so they would end as False
                ' through the Nothing check anyway. These explicit cases give the same result
                ' without the lookup.
                Case clsEnums.eMasterData.Quelle
                    Return False
                Case clsEnums.eMasterData.Gewaesser
                    Return False
                ' Biotoptyp returns True without asking tblBiotopReferenz, so whatever that table
                ' reports for HasFlagVisible has no effect for this kind.
                Case clsEnums.eMasterData.Biotoptyp
                    Return True
                Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
                    Return False
                Case clsEnums.eMasterData.GenauigkeitAnzahl
                    Return False
                Case clsEnums.eMasterData.GenauigkeitDatum
                    Return False
                Case clsEnums.eMasterData.FundTyp
                    Return False
                Case clsEnums.eMasterData.Nachweissicherheit
                    Return False
                Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
                    Return False
                Case clsEnums.eMasterData.BirdBase_BeringerStatus
                    Return False
                Case clsEnums.eMasterData.BirdBase_Brieftypen
                    Return False
                Case clsEnums.eMasterData.BirdBase_Ringfarbe
                    Return False
                Case clsEnums.eMasterData.BirdBase_Fundursachen
                    Return False
                Case clsEnums.eMasterData.BirdBase_Fundzustand
                    Return False
                Case clsEnums.eMasterData.BirdBase_Mitteilungen
                    Return False
                Case clsEnums.eMasterData.BirdBase_Ringmaterial
                    Return False
                Case clsEnums.eMasterData.BirdBase_AliasTyp
                    Return False
                Case clsEnums.eMasterData.BirdBase_BStatus_1
                    Return False
                Case clsEnums.eMasterData.BirdBase_BStatus_2
                    Return False
                Case clsEnums.eMasterData.BirdBase_BStatus_3
                    Return False
                Case clsEnums.eMasterData.BirdBase_BStatus_4
                    Return False
                Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
                    Return False
                Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                    Return False
                Case clsEnums.eMasterData.BirdBase_Fundstatus
                    Return False
                Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
                    Return False
                Case clsEnums.eMasterData.BirdBase_Verweistyp
                    Return False

                ' Each kind from Ortsdetails to WorkerItems has its own table in GetBaseTable, yet
                ' all are fixed False here, so their tables' HasFlagVisible is never read.
                Case clsEnums.eMasterData.Ortsdetails
                    Return False
                Case clsEnums.eMasterData.GeographischeEinheiten
                    Return False
                Case clsEnums.eMasterData.WMS
                    Return False
                Case clsEnums.eMasterData.WMTS
                    Return False
                Case clsEnums.eMasterData.FFHLRT
                    Return False
                Case clsEnums.eMasterData.FFHKBS
                    Return False
                Case clsEnums.eMasterData.FFHKBSLRT
                    Return False
                Case clsEnums.eMasterData.WorkerItems
                    Return False
                ' Fallback for unlisted kinds: the table decides, and a kind with no table gives
                ' False.
                Case Else
                    Dim tTable = GetBaseTable
                    If tTable IsNot Nothing Then Return tTable.HasFlagVisible
                    Return False
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Gives the name of the key column for this kind. Kinds with a fixed name return it at once,
    ''' without building a table. Every other kind, whether listed below with an empty case or not
    ''' listed at all, leaves the Select and takes the KeyFieldName of the GetBaseTable table, or an
    ''' empty string when that table is Nothing.
    ''' </summary>
    Public ReadOnly Property KeyFieldName As String
        Get
            Select Case _Type
                ' SpezielleArtengruppe_Arten reads tblArten but is keyed as "ID_Art", and the list
                ' kinds sharing tblUserRefList all return "ID_URef". For example, Verletzung_Art
                ' yields "ID_URef" directly, and no clsTable is constructed.
                Case clsEnums.eMasterData.SpezielleArtengruppe_Arten
                    Return "ID_Art"
                Case clsEnums.eMasterData.Verletzung_Aktueller_Zustand
                    Return "ID_URef"
                Case clsEnums.eMasterData.Verletzung_Art
                    Return "ID_URef"
                Case clsEnums.eMasterData.Verletzung_Koerperseite
                    Return "ID_URef"
                Case clsEnums.eMasterData.BatBase_Ringfarben
                    Return "ID_URef"
                Case clsEnums.eMasterData.BatBase_Beringungszentralen
                    Return "ID_URef"
                Case clsEnums.eMasterData.BatBase_Biotope
                    Return "ID_URef"
                Case clsEnums.eMasterData.VorkommenNatürlicherFeinde
                    Return "ID_URef"
                Case clsEnums.eMasterData.GenauigkeitAnzahl
                    Return "ID_URef"
                Case clsEnums.eMasterData.GenauigkeitDatum
                    Return "ID_URef"
                Case clsEnums.eMasterData.FundTyp
                    Return "ID_URef"
                Case clsEnums.eMasterData.Nachweissicherheit
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Beobachter_Ausgeschieden
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_BeringerStatus
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Brieftypen
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Ringfarbe
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Fundursachen
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Fundzustand
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Mitteilungen
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Ringmaterial
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_AliasTyp
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_BStatus_1
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_BStatus_2
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_BStatus_3
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_BStatus_4
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Art
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Sonderkennzeichen_Inhalt
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Fundstatus
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Verifikation_Ring
                    Return "ID_URef"
                Case clsEnums.eMasterData.BirdBase_Verweistyp
                    Return "ID_URef"

                ' Biotoptyp, GeographischeEinheiten, WMS, WMTS and WorkerItems name their key here
                ' instead of taking it from their table. For these kinds, only this list decides
                ' the key column, whatever their table's own KeyFieldName says.
                Case clsEnums.eMasterData.Biotoptyp
                    Return "ID_BiotopTyp"
                Case clsEnums.eMasterData.GeographischeEinheiten
                    Return "ID_GeographicItem"
                Case clsEnums.eMasterData.WMS
                    Return "GUID_WMS"
                Case clsEnums.eMasterData.WMTS
                    Return "GUID_WMTS"
                Case clsEnums.eMasterData.WorkerItems
                    Return "GUID_WorkerItem"
                ' Visual Basic Select Case does not fall through, so each empty case from here
                ' down does nothing and control continues after End Select. These kinds behave
                ' exactly like kinds not listed at all. For example, Einheit leaves the Select,
                ' GetBaseTable builds a clsTable for tblEinheiten, and that table's KeyFieldName
                ' is returned.
                Case clsEnums.eMasterData.Einheit

                Case clsEnums.eMasterData.Herkunft

                Case clsEnums.eMasterData.Nachweistyp

                Case clsEnums.eMasterData.Qualitaet

                Case clsEnums.eMasterData.Reproduktionsstadium

                Case clsEnums.eMasterData.Sammlung

                Case clsEnums.eMasterData.Toleranz

                Case clsEnums.eMasterData.Verhalten

                Case clsEnums.eMasterData.Merkmal

                Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld

                Case clsEnums.eMasterData.Vordefiniertes_Zusatzfeld_Wert

                Case clsEnums.eMasterData.Benutzerdefiniertes_SQL_Statement

                Case clsEnums.eMasterData.Atlas

                Case clsEnums.eMasterData.Datenbankherkunft

                ' Quelle and Region have no entry in GetBaseTable, so the lookup after End Select
                ' gets Nothing for them and the property returns an empty string. Gewaesser below
                ' ends the same way.
                Case clsEnums.eMasterData.Quelle

                Case clsEnums.eMasterData.Region

                Case clsEnums.eMasterData.Literatur

                Case clsEnums.eMasterData.User

                Case clsEnums.eMasterData.ErrorLog

                Case clsEnums.eMasterData.ActionLog

                Case clsEnums.eMasterData.Stadium

                Case clsEnums.eMasterData.Substrat

                Case clsEnums.eMasterData.Substratzustand

                Case clsEnums.eMasterData.Wuchsstelle

                Case clsEnums.eMasterData.Quartiertyp

                Case clsEnums.eMasterData.Ortstyp

                Case clsEnums.eMasterData.Ortsdetails

                Case clsEnums.eMasterData.Alter
                Case clsEnums.eMasterData.Habitat

                Case clsEnums.eMasterData.Gewaesser

            End Select
            ' Shared fallback for every kind not returned above; a new table is built on each
            ' read.
            Dim tTable = GetBaseTable
            If tTable IsNot Nothing Then Return tTable.KeyFieldName
            ' A kind with no known table yields an empty string rather than Nothing.
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' True when the key field's data type is Guid. The check compares text rather than type
    ''' identity: the string form of KeyFieldDataType is compared with that of the type
    ''' System.Type.GetType finds for "System.Guid". Any value whose string form equals that name
    ''' therefore counts as a match, and any other value gives False.
    ''' </summary>
    Public ReadOnly Property KeyFieldDataTypeIsGUID As Boolean
        Get
            If KeyFieldDataType.ToString = System.Type.GetType("System.Guid").ToString Then Return True
            Return False
        End Get
    End Property

End Class
