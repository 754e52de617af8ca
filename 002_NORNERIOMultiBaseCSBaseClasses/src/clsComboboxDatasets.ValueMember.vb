' Maps each eComboDatasetTyp value to a fixed name string through the read-only, parameterised
' ValueMember property, and declares per-instance settings plus three dictionaries keyed by that
' same enum. ValueMember is a pure Select Case over its argument: it reads none of the fields, so
' its result depends on nothing but the enum value passed in, and it can be called at any point
' after construction. The constructor only stores the application object, so every field starts
' from the default written on its declaration. Enum values not named in the Select Case yield an
' empty string rather than an error.
Partial Public Class clsComboBoxDatasets

    ''' <summary>
    ''' Default text held for an empty entry; it is a plain initialiser, so each new instance starts
    ''' with this exact string until something assigns another.
    ''' </summary>
    Private _EmptyItemText As String = "- keine Auswahl -"
    ''' <summary>
    ''' Parent key as a string, starting empty; it is independent of _ID_Parent below, so setting
    ''' one does not change the other.
    ''' </summary>
    Private _GUID_Parent As String = ""
    ''' <summary>
    ''' Starts False for every new instance, since the constructor does not touch it.
    ''' </summary>
    Private _IncludeDisabled As Boolean = False
    ''' <summary>
    ''' Integer parent key starting at 0; a caller cannot tell from the value alone whether 0 was
    ''' assigned or is the default.
    ''' </summary>
    Private _ID_Parent As Integer = 0
    ''' <summary>
    ''' One DataSet per dataset type at most, because Dictionary keys are unique; adding a second
    ''' entry for the same eComboDatasetTyp with Add throws, while assigning through the indexer
    ''' replaces the old one. Created empty with the instance.
    ''' </summary>
    Private _DataSets As New Dictionary(Of eComboDatasetTyp, DataSet)
    ''' <summary>
    ''' Keyed by the same enum as _DataSets, giving one string per dataset type; the shown code
    ''' keeps no rule that the two dictionaries hold the same keys.
    ''' </summary>
    Private _DataSetsKeys As New Dictionary(Of eComboDatasetTyp, String)
    ''' <summary>
    ''' A Long per dataset type, again keyed by eComboDatasetTyp and empty at construction.
    ''' </summary>
    Private _DataSetsTimeSpan As New Dictionary(Of eComboDatasetTyp, Long)

    ''' <summary>
    ''' Returns, for the given dataset type, a hard-coded name string typed as Object, so callers
    ''' receive a boxed String and must convert it to compare or concatenate. For example,
    ''' ValueMember(eComboDatasetTyp.Voegel) returns "ID_Art" and
    ''' ValueMember(eComboDatasetTyp.Verletzung) returns "ID_URef". Many types share one name, so
    ''' the result cannot be mapped back to a single dataset type.
    ''' </summary>
    Public ReadOnly Property ValueMember(ComboDatasetTyp As eComboDatasetTyp) As Object
        Get

            ' Select Case takes the first matching Case and stops, so adding a new enum value only
            ' needs one Case here; without one it drops to Case Else and gets an empty string.
            Select Case ComboDatasetTyp
                ' All the species-list types in this run return the same "ID_Art", as do
                ' Fledermaeuse, FFHArten, Beutegreifer and Traegerbaeume further down.
                Case eComboDatasetTyp.Amphibien_Reptilien
                    Return "ID_Art"
                Case eComboDatasetTyp.Fische
                    Return "ID_Art"
                Case eComboDatasetTyp.Saeugetiere
                    Return "ID_Art"
                Case eComboDatasetTyp.Voegel
                    Return "ID_Art"
                Case eComboDatasetTyp.Wirbellose
                    Return "ID_Art"
                Case eComboDatasetTyp.Pflanzen
                    Return "ID_Art"
                Case eComboDatasetTyp.Pilze
                    Return "ID_Art"
                Case eComboDatasetTyp.ArtenSpezielleArtengruppe
                    Return "ID_Art"
                ' Observer and ringer lists, both the BatBase and BirdBase variants, all share
                ' "GUID_Beobachter", a GUID-named key rather than an ID-named one.
                Case eComboDatasetTyp.Beobachter
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.BatBase_Beringer
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.BatBase_BeringerUndFinder
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.BirdBase_Beringer
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.BirdBase_BeringerUndFinder
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.BirdBase_BeringerGruppen
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.BirdBase_Zentralen
                    Return "GUID_Beobachter"
                Case eComboDatasetTyp.Gebiete_Gewaessertyp
                    Return "ID_Gewaessertyp"
                ' "ID_Landschaftstyp" is returned both here and for Landschaftstyp lower down, so
                ' two enum values give an identical result.
                Case eComboDatasetTyp.Gebiete_Landschaftstyp
                    Return "ID_Landschaftstyp"
                Case eComboDatasetTyp.Gebiete_KastenTyp
                    Return "ID_Kastentyp"
                Case eComboDatasetTyp.Ortstypen
                    Return "ID_Ortstyp"
                ' Region, Biotop, Gewaesser and Quelle return a name equal to their own enum name
                ' instead of an ID_ or GUID_ form.
                Case eComboDatasetTyp.Region
                    Return "Region"
                Case eComboDatasetTyp.Formular_ID
                    Return "FormularID"
                Case eComboDatasetTyp.Biotop
                    Return "Biotop"
                Case eComboDatasetTyp.Gewaesser
                    Return "Gewaesser"
                Case eComboDatasetTyp.Quelle
                    Return "Quelle"
                Case eComboDatasetTyp.Toleranz
                    Return "ID_Toleranz"
                ' "ID_URef" is the most widely shared result in this property; TimeLineTypen,
                ' Verletzung, the BirdBase status and ring types, the Habides and Fischkataster
                ' types and others all return it.
                Case eComboDatasetTyp.TimeLineTypen
                    Return "ID_URef"
                Case eComboDatasetTyp.Fledermaeuse
                    Return "ID_Art"
                Case eComboDatasetTyp.Reproduktion
                    Return "ID_Reproduktion"
                Case eComboDatasetTyp.Nachweistyp
                    Return "ID_Nachweistyp"
                Case eComboDatasetTyp.Alter
                    Return "ID_Alter"
                Case eComboDatasetTyp.Besatz
                    Return "ID_Besatz"
                Case eComboDatasetTyp.Deckungsgrad
                    Return "ID_Deckungsgrad"
                Case eComboDatasetTyp.Einheit
                    Return "ID_Einheit"
                Case eComboDatasetTyp.Flaechendeckung
                    Return "ID_Flaechendeckung"
                Case eComboDatasetTyp.Habitat
                    Return "ID_Habitat"
                Case eComboDatasetTyp.BiotoptypenListen
                    Return "ID_Biotop"
                Case eComboDatasetTyp.BatBase_Beringungsorte
                    Return "GUID_Ort"
                Case eComboDatasetTyp.BirdBase_Beringungsorte
                    Return "GUID_Ort"
                Case eComboDatasetTyp.BirdBase_Referenzorte
                    Return "GUID_Ort"
                Case eComboDatasetTyp.Quartiertyp
                    Return "ID_Quartiertyp"
                Case eComboDatasetTyp.Verhalten
                    Return "ID_Verhalten"
                Case eComboDatasetTyp.Verletzung
                    Return "ID_URef"
                Case eComboDatasetTyp.AktuellerZustand
                    Return "ID_URef"
                Case eComboDatasetTyp.Koerperseite
                    Return "ID_URef"
                Case eComboDatasetTyp.BatBase_Ringfarbe
                    Return "ID_URef"
                Case eComboDatasetTyp.Bundesland
                    Return "ID_Bundesland"
                Case eComboDatasetTyp.UnklareMeldung
                    Return "ID_UnklareMeldung"
                Case eComboDatasetTyp.Personentyp
                    Return "ID_Personentyp"
                Case eComboDatasetTyp.Orte
                    Return "GUID_Ort"
                Case eComboDatasetTyp.Sammlung
                    Return "GUID_Sammlung"
                Case eComboDatasetTyp.Herkunft
                    Return "GUID_Herkunft"
                Case eComboDatasetTyp.Datenbankherkunft
                    Return "GUID_Datenbankherkunft"
                Case eComboDatasetTyp.Synchronisation
                    Return "Synchronisation"
                Case eComboDatasetTyp.Benutzer_UseHerkuenfte
                    Return "UseHerkuenfte"
                Case eComboDatasetTyp.KorrekturElementStatus
                    Return "KorrekturElementStatus"
                Case eComboDatasetTyp.Qualitaet
                    Return "ID_Qualitaet"
                Case eComboDatasetTyp.Verwendung
                    Return "ID_Verwendung"
                Case eComboDatasetTyp.Herausgabe
                    Return "ID_Herausgabegenauigkeit"
                Case eComboDatasetTyp.BatBase_Biotope
                    Return "ID_URef"
                Case eComboDatasetTyp.LockType
                    Return "ID_URef"
                ' DummyArt is the only case returning "Wert".
                Case eComboDatasetTyp.DummyArt
                    Return "Wert"
                Case eComboDatasetTyp.Atlas
                    Return "GUID_Atlas"
                Case eComboDatasetTyp.FFHArten
                    Return "ID_Art"
                Case eComboDatasetTyp.FFHArtengruppen
                    Return "ID_Gruppe"
                Case eComboDatasetTyp.FFHUGs
                    Return "GUID_Ort"
                Case eComboDatasetTyp.FFHTGs
                    Return "GUID_Ort"
                Case eComboDatasetTyp.FFHUGsUndManagementOrte
                    Return "GUID_Ort"
                Case eComboDatasetTyp.OrteDetailFields
                    Return "ID_Zusatzinfo"
                Case eComboDatasetTyp.Artengruppe
                    Return "ID_Gruppe"
                Case eComboDatasetTyp.Kategorie
                    Return "ID_Kategorie"
                Case eComboDatasetTyp.Revierstatus
                    Return "ID_Revierstatus"
                Case eComboDatasetTyp.Material
                    Return "ID_Material"
                ' The four yes/no variants, JaNein, JaNeinOhneNull, Ja and Nein, all return
                ' "JaNein", so callers cannot tell them apart by this name.
                Case eComboDatasetTyp.JaNein
                    Return "JaNein"
                Case eComboDatasetTyp.JaNeinOhneNull
                    Return "JaNein"
                Case eComboDatasetTyp.Ja
                    Return "JaNein"
                Case eComboDatasetTyp.Nein
                    Return "JaNein"
                Case eComboDatasetTyp.ArtDerBeobachtung
                    Return "ArtDerBeobachtung"
                Case eComboDatasetTyp.FFHLRT
                    Return "ID_LRT"
                Case eComboDatasetTyp.Benutzergruppe
                    Return "ID_UserGroup"
                Case eComboDatasetTyp.LageImFFHGebiet
                    Return "LageImFFHGebiet"
                Case eComboDatasetTyp.Hangplatz
                    Return "ID_Hangplatz"
                Case eComboDatasetTyp.Lage
                    Return "ID_Lage"
                Case eComboDatasetTyp.Landschaftstyp
                    Return "ID_Landschaftstyp"
                Case eComboDatasetTyp.Schichten
                    Return "ID_Schicht"
                Case eComboDatasetTyp.Stadium
                    Return "ID_Stadium"
                Case eComboDatasetTyp.Substratzustand
                    Return "ID_Substratzustand"
                Case eComboDatasetTyp.Substrat
                    Return "ID_Substrat"
                Case eComboDatasetTyp.Wuchsstelle
                    Return "ID_Wuchsstelle"
                Case eComboDatasetTyp.ID_UF_59
                    Return "ID_URef"
                Case eComboDatasetTyp.Geschlecht
                    Return "ID_Geschlecht"
                Case eComboDatasetTyp.Benutzer
                    Return "GUID_User"
                ' EditZusatzmodule and Zusatzmodule (lower down) both return "ID_AddIn".
                Case eComboDatasetTyp.EditZusatzmodule
                    Return "ID_AddIn"
                Case eComboDatasetTyp.SpezielleArtengruppe
                    Return "ID_SpezielleGruppe"
                Case eComboDatasetTyp.Beutegreifer
                    Return "ID_Art"
                Case eComboDatasetTyp.Traegerbaeume
                    Return "ID_Art"
                Case eComboDatasetTyp.Zusatzmodule
                    Return "ID_AddIn"
                ' The global variant returns "ID_UF", while the user variant just below returns a
                ' different name, so the two are not interchangeable when choosing a key.
                Case eComboDatasetTyp.DatenDetailFieldsGlobal
                    Return "ID_UF"
                Case eComboDatasetTyp.DatenDetailFieldsUser
                    Return "UserItem" 'Userfields: ID_UF Detailfields:UserItem
                Case eComboDatasetTyp.DatenAnzahlFields
                    Return "ID_URef"
                Case eComboDatasetTyp.ArtengruppenSuche
                    Return "ID_Gruppe"
                ' RoteListe, Natura2000 and BNatschG all return "Status".
                Case eComboDatasetTyp.RoteListe
                    Return "Status"
                Case eComboDatasetTyp.Natura2000
                    Return "Status"
                Case eComboDatasetTyp.BNatschG
                    Return "Status"
                Case eComboDatasetTyp.GenauigkeitAnzahl
                    Return "ID_URef"
                Case eComboDatasetTyp.Nachweissicherheit
                    Return "ID_URef"
                Case eComboDatasetTyp.GenauigkeitDatum
                    Return "ID_URef"
                Case eComboDatasetTyp.FundTyp
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BStatus_1
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BStatus_2
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BStatus_3
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BStatus_4
                    Return "ID_URef"
                Case eComboDatasetTyp.RegionTypen
                    Return "ID_RegionTyp"
                Case eComboDatasetTyp.Sprache
                    Return "ID_Sprache"
                Case eComboDatasetTyp.AdministrativeEinheiten
                    Return "GUID_Region"
                Case eComboDatasetTyp.BirdBase_BeringerStatus
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BeringerAktivitaet
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BeringerMitteilung
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Ringmaterial
                    Return "ID_URef"
                Case eComboDatasetTyp.ArtenTyp
                    Return "ID_ArtenTyp"
                Case eComboDatasetTyp.Ringserie
                    Return "GUID_Ringserie"
                Case eComboDatasetTyp.BirdBase_ArtSonderkennteichen
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_InhaltSonderkennteichen
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Ringverwendung
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Verweistyp
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_VerifikationRing
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Fundstatus
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_AliasTyp
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Fundursache
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Fundzustand
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_BeringerAdressierung
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_ZentraleAdressierung
                    Return "ID_URef"
                Case eComboDatasetTyp.Korrekturtypen
                    Return "ID_Korrekturtyp"
                Case eComboDatasetTyp.BirdBase_Bearbeitungsstatus
                    Return "ID_URef"
                Case eComboDatasetTyp.BirdBase_Ringfarben
                    Return "ID_URef"
                Case eComboDatasetTyp.Anrede
                    Return "ID_URef"
                Case eComboDatasetTyp.MonitoringReferenz
                    Return "ID_Referenz"
                Case eComboDatasetTyp.AbdruckPosition
                    Return "ID_URef"
                ' The Gebiete_ types are split: Naturraum, Einzugsgebiet, Ortsstatus and
                ' Biberrevierdetail return "ID_URef", while Exposition, Lichtverhaeltnisse,
                ' Nutzung, Meer and the other Gebiete_ entries further down return "ID_Referenz",
                ' so the prefix alone does not tell which name applies.
                Case eComboDatasetTyp.Gebiete_Naturraum
                    Return "ID_URef"
                Case eComboDatasetTyp.Gebiete_Einzugsgebiet
                    Return "ID_URef"
                Case eComboDatasetTyp.Gebiete_Ortsstatus
                    Return "ID_URef"
                Case eComboDatasetTyp.Gebiete_Biberrevierdetail
                    Return "ID_URef"
                Case eComboDatasetTyp.GeographischeEinheiten
                    Return "ID_GeographicItem"
                Case eComboDatasetTyp.HabidesAnordnungOderMethode
                    Return "ID_URef"
                Case eComboDatasetTyp.HabidesBeförderungsarten
                    Return "ID_URef"
                Case eComboDatasetTyp.HabidesGrundAusnahmeregelung
                    Return "ID_URef"
                Case eComboDatasetTyp.HabidesLaender
                    Return "ID_URef"
                Case eComboDatasetTyp.HabidesRechtsgrundlage
                    Return "ID_URef"
                Case eComboDatasetTyp.HabidesRegionen
                    Return "ID_URef"
                Case eComboDatasetTyp.HabidesTaetigkeit
                    Return "ID_URef"
                Case eComboDatasetTyp.Territorium_Wolf
                    Return "ID_URef"
                Case eComboDatasetTyp.Gebiete_Exposition
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Lichtverhaeltnisse
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Pflanzengesellschaft
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Wasserhaushalt
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Nutzung
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Nutzung_Intensitaet
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Verteilung_der_Art
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Beeintraechtigung
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Fischkataster_Anlass
                    Return "ID_URef"
                Case eComboDatasetTyp.Fischkataster_Erfassungstyp
                    Return "ID_URef"
                Case eComboDatasetTyp.Fischkataster_Stromart
                    Return "ID_URef"
                Case eComboDatasetTyp.Fischkataster_ObereFischereibehoerde
                    Return "ID_URef"
                Case eComboDatasetTyp.Status_Maßnahme
                    Return "ID_URef"
                Case eComboDatasetTyp.Journal_Gefaehrdung
                    Return "ID_URef"
                Case eComboDatasetTyp.Journal_Konflikt
                    Return "ID_URef"
                Case eComboDatasetTyp.Journal_Massnahme
                    Return "ID_URef"
                Case eComboDatasetTyp.Gebiete_Verlustgruende
                    Return "ID_Referenz"
                Case eComboDatasetTyp.Gebiete_Meer
                    Return "ID_Referenz"
                ' Literatur returns a GUID-named key, like Sammlung, Herkunft, Atlas and Ringserie
                ' above.
                Case eComboDatasetTyp.Literatur
                    Return "GUID_Literatur"
                Case eComboDatasetTyp.Motiv
                    Return "ID_URef"
                Case eComboDatasetTyp.Freigabe
                    Return "ID_URef"
                Case eComboDatasetTyp.CheckGroups
                    Return "ID_CheckGroup"
                ' Any enum value not named above lands here and yields an empty string, not an
                ' exception, so a caller that uses the result unchecked gets an empty name for an
                ' unlisted type.
                Case Else
                    Return ""
            End Select

        End Get
    End Property


#Region "New"

    ''' <summary>
    ''' Needs the application object as its only argument; nothing else is set here, so the fields
    ''' above keep their declared defaults until other code changes them.
    ''' </summary>
    Public Sub New(Application As clsApplication)

        ' The parameter has the same name as the member, so Me is required to reach the member;
        ' without it the statement would assign the parameter to itself and leave the member
        ' unset.
        Me.Application = Application

    End Sub

#End Region

End Class
