' Maps each eComboDatasetTyp value to a fixed field-name string through a single read-only
' property on the partial class clsComboBoxDatasets. The lookup is one Select Case over the enum,
' so the property keeps no state and needs no calls made in any order. Several dataset types share
' the same name: species lists share "Art_User_Display", observer and ringer lists share
' "Beobachter", and many code lists share "ItemValue". Any value without its own Case yields an
' empty string rather than an error.
Imports System.ComponentModel
Imports DevExpress.Data.Filtering
Imports NetTopologySuite.Geometries.Prepared

Partial Public Class clsComboBoxDatasets


    ''' <summary>
    ''' Indexed read-only property with no setter, so the mapping can only change by editing this
    ''' Select Case. The declared type is Object, but every branch returns a String literal, so
    ''' callers that need a String must convert the result. Because nothing is cached, each read
    ''' evaluates the Select Case afresh, and the same argument always gives the same string.
    ''' </summary>
    Public ReadOnly Property DisplayMember(ComboDatasetTyp As eComboDatasetTyp) As Object
        Get
            ' Select Case runs the first Case whose value matches and ignores any later one, so a
            ' dataset type listed twice would only ever return its first string. Adding a new enum
            ' member without a Case here silently falls through to the empty string at the end.
            Select Case ComboDatasetTyp
                ' Amphibians and reptiles, fish, mammals, birds, invertebrates, plants and fungi
                ' all return the same field, "Art_User_Display". Fledermaeuse, FFHArten,
                ' Beutegreifer and Traegerbaeume further down also use this field, so changing the
                ' species field name means editing every one of these Cases.
                Case eComboDatasetTyp.Amphibien_Reptilien
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Fische
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Saeugetiere
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Voegel
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Wirbellose
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Pflanzen
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Pilze
                    Return "Art_User_Display"

                ' ArtenSpezielleArtengruppe is the only species-related type here that returns
                ' "Art_Deutsch" rather than "Art_User_Display".
                Case eComboDatasetTyp.ArtenSpezielleArtengruppe
                    Return "Art_Deutsch"

                ' Beobachter and six ringer or centre lists (BatBase_Beringer,
                ' BatBase_BeringerUndFinder, BirdBase_Beringer, BirdBase_BeringerUndFinder,
                ' BirdBase_BeringerGruppen, BirdBase_Zentralen) all return "Beobachter".
                Case eComboDatasetTyp.Beobachter
                    Return "Beobachter"
                Case eComboDatasetTyp.BatBase_Beringer
                    Return "Beobachter"
                Case eComboDatasetTyp.BatBase_BeringerUndFinder
                    Return "Beobachter"
                Case eComboDatasetTyp.BirdBase_Beringer
                    Return "Beobachter"
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                    Return "Beobachter"
                Case eComboDatasetTyp.BirdBase_BeringerGruppen
                    Return "Beobachter"
                Case eComboDatasetTyp.BirdBase_Zentralen
                    Return "Beobachter"

                ' Gebiete_Gewaessertyp, Gebiete_Landschaftstyp and Gebiete_KastenTyp each return
                ' their own field. Gebiete_Landschaftstyp and the later plain Landschaftstyp Case
                ' resolve to the same string "Landschaftstyp".
                Case eComboDatasetTyp.Gebiete_Gewaessertyp
                    Return "Gewaessertyp"

                Case eComboDatasetTyp.Gebiete_Landschaftstyp
                    Return "Landschaftstyp"
                Case eComboDatasetTyp.Gebiete_KastenTyp
                    Return "Kastentyp"

                ' Each of these simple lookup types maps to its own field name. Biotop is the one
                ' that returns "BiotopText" rather than its own name.
                Case eComboDatasetTyp.Ortstypen
                    Return "Ortstyp"
                Case eComboDatasetTyp.Region
                    Return "Region"
                Case eComboDatasetTyp.Formular_ID
                    Return "FormularID"
                Case eComboDatasetTyp.Biotop
                    Return "BiotopText"
                Case eComboDatasetTyp.Gewaesser
                    Return "Gewaesser"
                Case eComboDatasetTyp.Quelle
                    Return "Quelle"
                Case eComboDatasetTyp.Toleranz
                    Return "Toleranz"

                ' "ItemValue" is the most common result in this property. It is shared by
                ' TimeLineTypen, the injury, condition and side lists, many BirdBase and BatBase
                ' code lists, the Habides lists, the Fischkataster lists and the journal lists.
                Case eComboDatasetTyp.TimeLineTypen
                    Return "ItemValue"

                ' Fledermaeuse is listed apart from the other animal groups above but returns the
                ' same "Art_User_Display".
                Case eComboDatasetTyp.Fledermaeuse
                    Return "Art_User_Display"

                Case eComboDatasetTyp.Reproduktion
                    Return "Reproduktion"

                Case eComboDatasetTyp.Nachweistyp
                    Return "Nachweistyp"

                Case eComboDatasetTyp.Alter
                    Return "Altersdefinition"

                Case eComboDatasetTyp.Besatz
                    Return "Besatz"

                Case eComboDatasetTyp.Deckungsgrad
                    Return "Deckungsgrad"

                Case eComboDatasetTyp.Einheit
                    Return "Einheit"

                Case eComboDatasetTyp.Flaechendeckung
                    Return "Flaechendeckung"

                Case eComboDatasetTyp.Habitat
                    Return "Habitat"

                ' BiotoptypenListen returns "Biotop", whereas the Biotop type above returns
                ' "BiotopText", so the two similarly named types return different strings.
                Case eComboDatasetTyp.BiotoptypenListen
                    Return "Biotop"
                ' BatBase and BirdBase ringing sites and BirdBase reference sites return
                ' "Ortsbezeichnung". Orte and the three FFH site lists below return the same
                ' field.
                Case eComboDatasetTyp.BatBase_Beringungsorte
                    Return "Ortsbezeichnung"

                Case eComboDatasetTyp.BirdBase_Beringungsorte
                    Return "Ortsbezeichnung"
                Case eComboDatasetTyp.BirdBase_Referenzorte
                    Return "Ortsbezeichnung"

                Case eComboDatasetTyp.Quartiertyp
                    Return "Quartiertyp"
                Case eComboDatasetTyp.Verhalten
                    Return "Verhalten"
                ' Verletzung, AktuellerZustand, Koerperseite and BatBase_Ringfarbe return the
                ' shared "ItemValue" rather than a field named after the type.
                Case eComboDatasetTyp.Verletzung
                    Return "ItemValue"
                Case eComboDatasetTyp.AktuellerZustand
                    Return "ItemValue"
                Case eComboDatasetTyp.Koerperseite
                    Return "ItemValue"
                Case eComboDatasetTyp.BatBase_Ringfarbe
                    Return "ItemValue"
                Case eComboDatasetTyp.Bundesland
                    Return "Bundesland"
                Case eComboDatasetTyp.UnklareMeldung
                    Return "UnklareMeldung"
                Case eComboDatasetTyp.Personentyp
                    Return "Personentyp"

                ' Orte returns "Ortsbezeichnung", the same as the ringing-site and FFH site lists.
                Case eComboDatasetTyp.Orte
                    Return "Ortsbezeichnung"
                Case eComboDatasetTyp.Sammlung
                    Return "Sammlung"
                Case eComboDatasetTyp.Herkunft
                    Return "Herkunft"
                Case eComboDatasetTyp.Datenbankherkunft
                    Return "Datenbankherkunft"
                ' Synchronisation and Benutzer_UseHerkuenfte return fields with a "Text" suffix,
                ' as does KorrekturElementStatus just below, while Herkunft and Datenbankherkunft
                ' return their own names.
                Case eComboDatasetTyp.Synchronisation
                    Return "SynchronisationText"
                Case eComboDatasetTyp.Benutzer_UseHerkuenfte
                    Return "UseHerkuenfteText"

                Case eComboDatasetTyp.KorrekturElementStatus
                    Return "KorrekturElementStatusText"

                Case eComboDatasetTyp.Qualitaet
                    Return "Qualitaet"

                Case eComboDatasetTyp.Verwendung
                    Return "Verwendung"

                ' Herausgabe is one of the few Cases here whose returned field name,
                ' "Herausgabegenauigkeit", is longer than the enum name.
                Case eComboDatasetTyp.Herausgabe
                    Return "Herausgabegenauigkeit"

                Case eComboDatasetTyp.BatBase_Biotope
                    Return "ItemValue"

                ' BatBase_Biotope and LockType fall back to the shared "ItemValue" field.
                Case eComboDatasetTyp.LockType
                    Return "ItemValue"

                ' DummyArt returns "WertText", which differs from the "Wert" used by the Gebiete
                ' attribute lists further down.
                Case eComboDatasetTyp.DummyArt
                    Return "WertText"

                Case eComboDatasetTyp.Atlas
                    Return "Atlas"
                ' FFHArten reuses the species field "Art_User_Display", while FFHArtengruppen
                ' returns "Gruppe", the same field used by Artengruppe and ArtengruppenSuche.
                Case eComboDatasetTyp.FFHArten
                    Return "Art_User_Display"
                Case eComboDatasetTyp.FFHArtengruppen
                    Return "Gruppe"

                ' FFHTGs, FFHUGs and FFHUGsUndManagementOrte all return "Ortsbezeichnung".
                Case eComboDatasetTyp.FFHTGs
                    Return "Ortsbezeichnung"
                Case eComboDatasetTyp.FFHUGs
                    Return "Ortsbezeichnung"
                Case eComboDatasetTyp.FFHUGsUndManagementOrte
                    Return "Ortsbezeichnung"

                Case eComboDatasetTyp.OrteDetailFields
                    Return "Kriterium"
                Case eComboDatasetTyp.Artengruppe
                    Return "Gruppe"
                Case eComboDatasetTyp.Kategorie
                    Return "Kategorie"

                Case eComboDatasetTyp.Material
                    Return "Material"
                Case eComboDatasetTyp.Revierstatus
                    Return "Revierstatus"

                ' JaNein, JaNeinOhneNull, Ja and Nein all return "JaNeinText". For example,
                ' reading DisplayMember(eComboDatasetTyp.Nein) yields "JaNeinText", the same as
                ' for JaNein.
                Case eComboDatasetTyp.JaNein
                    Return "JaNeinText"
                Case eComboDatasetTyp.JaNeinOhneNull
                    Return "JaNeinText"
                Case eComboDatasetTyp.Ja
                    Return "JaNeinText"
                Case eComboDatasetTyp.Nein
                    Return "JaNeinText"
                Case eComboDatasetTyp.ArtDerBeobachtung
                    Return "ArtDerBeobachtungText"
                Case eComboDatasetTyp.FFHLRT
                    ' FFHLRT returns "Bezeichnung" and Benutzergruppe returns "UserGroup". These
                    ' names do not follow the enum names, so they cannot be derived from the
                    ' dataset type and must be kept in step by hand.
                    Return "Bezeichnung"
                Case eComboDatasetTyp.Benutzergruppe
                    Return "UserGroup"
                Case eComboDatasetTyp.LageImFFHGebiet
                    Return "LageImFFHGebietText"
                Case eComboDatasetTyp.Hangplatz
                    Return "Hangplatz"
                Case eComboDatasetTyp.Lage
                    Return "Lage"
                Case eComboDatasetTyp.Landschaftstyp
                    Return "Landschaftstyp"

                ' Schichten returns the singular "Schicht", while the other vegetation-related
                ' types in this group return their own names unchanged.
                Case eComboDatasetTyp.Schichten
                    Return "Schicht"
                Case eComboDatasetTyp.Stadium
                    Return "Stadium"
                Case eComboDatasetTyp.Substrat
                    Return "Substrat"
                Case eComboDatasetTyp.Substratzustand
                    Return "Substratzustand"
                Case eComboDatasetTyp.Wuchsstelle
                    Return "Wuchsstelle"

                ' ID_UF_59 returns the shared "ItemValue".
                Case eComboDatasetTyp.ID_UF_59
                    Return "ItemValue"

                Case eComboDatasetTyp.Geschlecht
                    Return "Geschlecht"
                ' Benutzer returns "UserName". EditZusatzmodule and Zusatzmodule both return
                ' "AddIn".
                Case eComboDatasetTyp.Benutzer
                    Return "UserName"
                Case eComboDatasetTyp.EditZusatzmodule
                    Return "AddIn"
                Case eComboDatasetTyp.SpezielleArtengruppe
                    Return "Artengruppe"

                ' Beutegreifer and Traegerbaeume reuse the species field "Art_User_Display".
                Case eComboDatasetTyp.Beutegreifer
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Traegerbaeume
                    Return "Art_User_Display"
                Case eComboDatasetTyp.Zusatzmodule
                    Return "AddIn"
                ' The global and user detail-field lists return different fields, "UserField" and
                ' "UserItem", while DatenAnzahlFields below returns "ItemValue".
                Case eComboDatasetTyp.DatenDetailFieldsGlobal
                    Return "UserField"
                Case eComboDatasetTyp.DatenDetailFieldsUser
                    Return "UserItem"

                Case eComboDatasetTyp.DatenAnzahlFields
                    Return "ItemValue"

                Case eComboDatasetTyp.ArtengruppenSuche
                    Return "Gruppe"

                ' RoteListe, Natura2000 and BNatschG all return "StatusText".
                Case eComboDatasetTyp.RoteListe
                    Return "StatusText"
                Case eComboDatasetTyp.Natura2000
                    Return "StatusText"
                Case eComboDatasetTyp.BNatschG
                    Return "StatusText"

                ' Accuracy, certainty and find-type lists, plus the four BirdBase_BStatus lists,
                ' all return "ItemValue".
                Case eComboDatasetTyp.GenauigkeitAnzahl
                    Return "ItemValue"
                Case eComboDatasetTyp.Nachweissicherheit
                    Return "ItemValue"

                Case eComboDatasetTyp.GenauigkeitDatum
                    Return "ItemValue"
                Case eComboDatasetTyp.FundTyp
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BStatus_1
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BStatus_2
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BStatus_3
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BStatus_4
                    Return "ItemValue"
                ' AdministrativeEinheiten returns "Region", the same string as the Region type
                ' above.
                Case eComboDatasetTyp.RegionTypen
                    Return "RegionTyp"
                Case eComboDatasetTyp.Sprache
                    Return "Sprache"
                Case eComboDatasetTyp.AdministrativeEinheiten
                    Return "Region"
                Case eComboDatasetTyp.BirdBase_BeringerStatus
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BeringerAktivitaet
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BeringerMitteilung
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Ringmaterial
                    Return "ItemValue"

                ' ArtenTyp returns "Beschreibung" and Ringserie returns "RingserieText". The
                ' BirdBase ring and find lists that follow return "ItemValue".
                Case eComboDatasetTyp.ArtenTyp
                    Return "Beschreibung"
                Case eComboDatasetTyp.Ringserie
                    Return "RingserieText"
                Case eComboDatasetTyp.BirdBase_ArtSonderkennteichen
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_InhaltSonderkennteichen
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Ringverwendung
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Verweistyp
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_VerifikationRing
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Fundstatus
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_AliasTyp
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Fundursache
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Fundzustand
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_BeringerAdressierung
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_ZentraleAdressierung
                    Return "ItemValue"

                ' Korrekturtypen returns the singular "Korrekturtyp", unlike the neighbouring
                ' BirdBase lists.
                Case eComboDatasetTyp.Korrekturtypen
                    Return "Korrekturtyp"

                Case eComboDatasetTyp.BirdBase_Bearbeitungsstatus
                    Return "ItemValue"
                Case eComboDatasetTyp.BirdBase_Ringfarben
                    Return "ItemValue"

                Case eComboDatasetTyp.Anrede
                    Return "ItemValue"
                ' MonitoringReferenz returns "Referenz", while Anrede and AbdruckPosition on
                ' either side return "ItemValue".
                Case eComboDatasetTyp.MonitoringReferenz
                    Return "Referenz"
                Case eComboDatasetTyp.AbdruckPosition
                    Return "ItemValue"

                ' Of the area-related lists, Naturraum, Einzugsgebiet, Ortsstatus and
                ' Biberrevierdetail return "ItemValue", whereas the Gebiete attribute lists
                ' further down return "Wert".
                Case eComboDatasetTyp.Gebiete_Naturraum
                    Return "ItemValue"
                Case eComboDatasetTyp.Gebiete_Einzugsgebiet
                    Return "ItemValue"
                Case eComboDatasetTyp.Gebiete_Ortsstatus
                    Return "ItemValue"
                Case eComboDatasetTyp.Gebiete_Biberrevierdetail
                    Return "ItemValue"
                ' GeographischeEinheiten is the only Case that returns "GeographicItem".
                Case eComboDatasetTyp.GeographischeEinheiten
                    Return "GeographicItem"

                ' All seven Habides lists and Territorium_Wolf return "ItemValue".
                Case eComboDatasetTyp.HabidesAnordnungOderMethode
                    Return "ItemValue"
                Case eComboDatasetTyp.HabidesBeförderungsarten
                    Return "ItemValue"
                Case eComboDatasetTyp.HabidesGrundAusnahmeregelung
                    Return "ItemValue"
                Case eComboDatasetTyp.HabidesLaender
                    Return "ItemValue"
                Case eComboDatasetTyp.HabidesRechtsgrundlage
                    Return "ItemValue"
                Case eComboDatasetTyp.HabidesRegionen
                    Return "ItemValue"
                Case eComboDatasetTyp.HabidesTaetigkeit
                    Return "ItemValue"
                Case eComboDatasetTyp.Territorium_Wolf
                    Return "ItemValue"

                ' Gebiete_Pflanzengesellschaft and the following Gebiete attribute lists return
                ' "Wert". This differs from the Gebiete lists above that return "ItemValue", so a
                ' new Gebiete type must be matched to the right group.
                Case eComboDatasetTyp.Gebiete_Pflanzengesellschaft
                    Return "Wert"
                Case eComboDatasetTyp.Gebiete_Wasserhaushalt
                    Return "Wert"
                ' The blank line between this Case and its Return has no effect, and the Case
                ' still returns "Wert".
                Case eComboDatasetTyp.Gebiete_Lichtverhaeltnisse

                    Return "Wert"
                Case eComboDatasetTyp.Gebiete_Exposition
                    Return "Wert"

                Case eComboDatasetTyp.Gebiete_Nutzung
                    Return "Wert"
                Case eComboDatasetTyp.Gebiete_Nutzung_Intensitaet
                    Return "Wert"
                Case eComboDatasetTyp.Gebiete_Verteilung_der_Art
                    Return "Wert"
                Case eComboDatasetTyp.Gebiete_Beeintraechtigung
                    Return "Wert"

                ' The four Fischkataster lists, Status_Maßnahme and the three Journal lists return
                ' "ItemValue".
                Case eComboDatasetTyp.Fischkataster_Anlass
                    Return "ItemValue"
                Case eComboDatasetTyp.Fischkataster_Erfassungstyp
                    Return "ItemValue"
                Case eComboDatasetTyp.Fischkataster_Stromart
                    Return "ItemValue"
                Case eComboDatasetTyp.Fischkataster_ObereFischereibehoerde
                    Return "ItemValue"
                Case eComboDatasetTyp.Status_Maßnahme
                    Return "ItemValue"
                Case eComboDatasetTyp.Journal_Massnahme
                    Return "ItemValue"
                Case eComboDatasetTyp.Journal_Konflikt
                    Return "ItemValue"
                Case eComboDatasetTyp.Journal_Gefaehrdung
                    Return "ItemValue"
                ' Gebiete_Verlustgruende and Gebiete_Meer join the other Gebiete attribute lists
                ' in returning "Wert".
                Case eComboDatasetTyp.Gebiete_Verlustgruende
                    Return "Wert"
                Case eComboDatasetTyp.Gebiete_Meer
                    Return "Wert"
                ' Literatur returns "Titel". Motiv and Freigabe below return "ItemValue".
                Case eComboDatasetTyp.Literatur
                    Return "Titel"
                Case eComboDatasetTyp.Motiv
                    Return "ItemValue"
                Case eComboDatasetTyp.Freigabe
                    Return "ItemValue"
                ' CheckGroups returns the singular "CheckGroup".
                Case eComboDatasetTyp.CheckGroups
                    Return "CheckGroup"
                ' Any enum value not matched above, including values added to eComboDatasetTyp
                ' later, returns an empty String instead of throwing. Callers cannot tell this
                ' result apart from a real field name without checking for an empty string.
                Case Else
                    Return ""
            End Select
        End Get
    End Property

End Class
