Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlSichtbarkeitGroup
    Inherits ctlOptionsseite

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        chkDatumsgenauigkeit = New DevExpress.XtraEditors.CheckEdit()
        chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        chkWeitereBeobachter = New DevExpress.XtraEditors.CheckEdit()
        chkSammlung = New DevExpress.XtraEditors.CheckEdit()
        chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        chkFlagService = New DevExpress.XtraEditors.CheckEdit()
        chkHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        chkVerwendung = New DevExpress.XtraEditors.CheckEdit()
        chkSynonymeNummer = New DevExpress.XtraEditors.CheckEdit()
        chkRegion = New DevExpress.XtraEditors.CheckEdit()
        chkShapeInfo = New DevExpress.XtraEditors.CheckEdit()
        chkHoehe = New DevExpress.XtraEditors.CheckEdit()
        chkBiotop = New DevExpress.XtraEditors.CheckEdit()
        chkNachweistyp = New DevExpress.XtraEditors.CheckEdit()
        chkAlter = New DevExpress.XtraEditors.CheckEdit()
        chkVerhalten = New DevExpress.XtraEditors.CheckEdit()
        chkQualitaet = New DevExpress.XtraEditors.CheckEdit()
        chkReproduktion = New DevExpress.XtraEditors.CheckEdit()
        chkAllochthonie = New DevExpress.XtraEditors.CheckEdit()
        chkAnzahl = New DevExpress.XtraEditors.CheckEdit()
        chkEinheit = New DevExpress.XtraEditors.CheckEdit()
        chkNachweissicherheit = New DevExpress.XtraEditors.CheckEdit()
        chkSubstrat = New DevExpress.XtraEditors.CheckEdit()
        chkSubstratzustand = New DevExpress.XtraEditors.CheckEdit()
        chkTraegerbaum = New DevExpress.XtraEditors.CheckEdit()
        chkDeckungsgrad = New DevExpress.XtraEditors.CheckEdit()
        chkBluehend = New DevExpress.XtraEditors.CheckEdit()
        chkAnzahl_maennlich = New DevExpress.XtraEditors.CheckEdit()
        chkDetails = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDatumsgenauigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        itemFlagService = New DevExpress.XtraLayout.LayoutControlItem()
        itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        itemSynonymeNummer = New DevExpress.XtraLayout.LayoutControlItem()
        itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemAlter = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        itemAllochthonie = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        itemNachweissicherheit = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubstrat = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubstratzustand = New DevExpress.XtraLayout.LayoutControlItem()
        itemTraegerbaum = New DevExpress.XtraLayout.LayoutControlItem()
        itemDeckungsgrad = New DevExpress.XtraLayout.LayoutControlItem()
        itemBluehend = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahl_maennlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        DirectCast(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDatumsgenauigkeit.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkBestimmer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkWeitereBeobachter.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkSammlung.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkQuelle.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkHerkunft.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkFlagService.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkHerausgabe.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkVerwendung.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkSynonymeNummer.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkRegion.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkShapeInfo.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkHoehe.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkBiotop.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkNachweistyp.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkAlter.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkVerhalten.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkQualitaet.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkReproduktion.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkAllochthonie.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkAnzahl.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkEinheit.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkNachweissicherheit.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkSubstrat.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkSubstratzustand.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkTraegerbaum.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDeckungsgrad.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkBluehend.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkAnzahl_maennlich.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkDetails.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Root, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpFelder, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDatumsgenauigkeit, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemBestimmer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemWeitereBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSammlung, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemQuelle, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemHerkunft, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemFlagService, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemHerausgabe, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemVerwendung, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSynonymeNummer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemRegion, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeInfo, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemHoehe, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemBiotop, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemNachweistyp, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemAlter, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemVerhalten, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemQualitaet, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemReproduktion, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemAllochthonie, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemAnzahl, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemEinheit, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemNachweissicherheit, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSubstrat, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSubstratzustand, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemTraegerbaum, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDeckungsgrad, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemBluehend, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemAnzahl_maennlich, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDetails, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(spaceRest, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(chkDatumsgenauigkeit)
        LayoutMain.Controls.Add(chkBestimmer)
        LayoutMain.Controls.Add(chkWeitereBeobachter)
        LayoutMain.Controls.Add(chkSammlung)
        LayoutMain.Controls.Add(chkQuelle)
        LayoutMain.Controls.Add(chkHerkunft)
        LayoutMain.Controls.Add(chkFlagService)
        LayoutMain.Controls.Add(chkHerausgabe)
        LayoutMain.Controls.Add(chkVerwendung)
        LayoutMain.Controls.Add(chkSynonymeNummer)
        LayoutMain.Controls.Add(chkRegion)
        LayoutMain.Controls.Add(chkShapeInfo)
        LayoutMain.Controls.Add(chkHoehe)
        LayoutMain.Controls.Add(chkBiotop)
        LayoutMain.Controls.Add(chkNachweistyp)
        LayoutMain.Controls.Add(chkAlter)
        LayoutMain.Controls.Add(chkVerhalten)
        LayoutMain.Controls.Add(chkQualitaet)
        LayoutMain.Controls.Add(chkReproduktion)
        LayoutMain.Controls.Add(chkAllochthonie)
        LayoutMain.Controls.Add(chkAnzahl)
        LayoutMain.Controls.Add(chkEinheit)
        LayoutMain.Controls.Add(chkNachweissicherheit)
        LayoutMain.Controls.Add(chkSubstrat)
        LayoutMain.Controls.Add(chkSubstratzustand)
        LayoutMain.Controls.Add(chkTraegerbaum)
        LayoutMain.Controls.Add(chkDeckungsgrad)
        LayoutMain.Controls.Add(chkBluehend)
        LayoutMain.Controls.Add(chkAnzahl_maennlich)
        LayoutMain.Controls.Add(chkDetails)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(560, 420)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' chkDatumsgenauigkeit
        ' 
        chkDatumsgenauigkeit.AccessibleDescription = "Zeigt das Feld Datumsgenauigkeit in der Gruppen-Eingabe."
        chkDatumsgenauigkeit.AccessibleName = "Datumsgenauigkeit"
        chkDatumsgenauigkeit.Location = New Point(12, 35)
        chkDatumsgenauigkeit.Name = "chkDatumsgenauigkeit"
        chkDatumsgenauigkeit.Properties.Caption = "Datumsgenauigkeit"
        chkDatumsgenauigkeit.Size = New Size(536, 20)
        chkDatumsgenauigkeit.StyleController = LayoutMain
        chkDatumsgenauigkeit.TabIndex = 0
        ' 
        ' chkBestimmer
        ' 
        chkBestimmer.AccessibleDescription = "Zeigt das Feld Bestimmer in der Gruppen-Eingabe."
        chkBestimmer.AccessibleName = "Bestimmer"
        chkBestimmer.Location = New Point(12, 59)
        chkBestimmer.Name = "chkBestimmer"
        chkBestimmer.Properties.Caption = "Bestimmer"
        chkBestimmer.Size = New Size(536, 20)
        chkBestimmer.StyleController = LayoutMain
        chkBestimmer.TabIndex = 1
        ' 
        ' chkWeitereBeobachter
        ' 
        chkWeitereBeobachter.AccessibleDescription = "Zeigt das Feld Weitere Beobachter in der Gruppen-Eingabe."
        chkWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        chkWeitereBeobachter.Location = New Point(12, 83)
        chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        chkWeitereBeobachter.Properties.Caption = "Weitere Beobachter"
        chkWeitereBeobachter.Size = New Size(536, 20)
        chkWeitereBeobachter.StyleController = LayoutMain
        chkWeitereBeobachter.TabIndex = 2
        ' 
        ' chkSammlung
        ' 
        chkSammlung.AccessibleDescription = "Zeigt das Feld Sammlung in der Gruppen-Eingabe."
        chkSammlung.AccessibleName = "Sammlung"
        chkSammlung.Location = New Point(12, 107)
        chkSammlung.Name = "chkSammlung"
        chkSammlung.Properties.Caption = "Sammlung"
        chkSammlung.Size = New Size(536, 20)
        chkSammlung.StyleController = LayoutMain
        chkSammlung.TabIndex = 3
        ' 
        ' chkQuelle
        ' 
        chkQuelle.AccessibleDescription = "Zeigt das Feld Quelle in der Gruppen-Eingabe."
        chkQuelle.AccessibleName = "Quelle"
        chkQuelle.Location = New Point(12, 131)
        chkQuelle.Name = "chkQuelle"
        chkQuelle.Properties.Caption = "Quelle"
        chkQuelle.Size = New Size(536, 20)
        chkQuelle.StyleController = LayoutMain
        chkQuelle.TabIndex = 4
        ' 
        ' chkHerkunft
        ' 
        chkHerkunft.AccessibleDescription = "Zeigt das Feld Herkunft in der Gruppen-Eingabe."
        chkHerkunft.AccessibleName = "Herkunft"
        chkHerkunft.Location = New Point(12, 155)
        chkHerkunft.Name = "chkHerkunft"
        chkHerkunft.Properties.Caption = "Herkunft"
        chkHerkunft.Size = New Size(536, 20)
        chkHerkunft.StyleController = LayoutMain
        chkHerkunft.TabIndex = 5
        ' 
        ' chkFlagService
        ' 
        chkFlagService.AccessibleDescription = "Zeigt das Feld Synchronisation in der Gruppen-Eingabe."
        chkFlagService.AccessibleName = "Synchronisation"
        chkFlagService.Location = New Point(12, 179)
        chkFlagService.Name = "chkFlagService"
        chkFlagService.Properties.Caption = "Synchronisation"
        chkFlagService.Size = New Size(536, 20)
        chkFlagService.StyleController = LayoutMain
        chkFlagService.TabIndex = 6
        ' 
        ' chkHerausgabe
        ' 
        chkHerausgabe.AccessibleDescription = "Zeigt das Feld Herausgabegenauigkeit in der Gruppen-Eingabe."
        chkHerausgabe.AccessibleName = "Herausgabegenauigkeit"
        chkHerausgabe.Location = New Point(12, 203)
        chkHerausgabe.Name = "chkHerausgabe"
        chkHerausgabe.Properties.Caption = "Herausgabegenauigkeit"
        chkHerausgabe.Size = New Size(536, 20)
        chkHerausgabe.StyleController = LayoutMain
        chkHerausgabe.TabIndex = 7
        ' 
        ' chkVerwendung
        ' 
        chkVerwendung.AccessibleDescription = "Zeigt das Feld Verwendung in der Gruppen-Eingabe."
        chkVerwendung.AccessibleName = "Verwendung"
        chkVerwendung.Location = New Point(12, 227)
        chkVerwendung.Name = "chkVerwendung"
        chkVerwendung.Properties.Caption = "Verwendung"
        chkVerwendung.Size = New Size(536, 20)
        chkVerwendung.StyleController = LayoutMain
        chkVerwendung.TabIndex = 8
        ' 
        ' chkSynonymeNummer
        ' 
        chkSynonymeNummer.AccessibleDescription = "Zeigt das Feld Synonyme/Nummer in der Gruppen-Eingabe."
        chkSynonymeNummer.AccessibleName = "Synonyme/Nummer"
        chkSynonymeNummer.Location = New Point(12, 251)
        chkSynonymeNummer.Name = "chkSynonymeNummer"
        chkSynonymeNummer.Properties.Caption = "Synonyme/Nummer"
        chkSynonymeNummer.Size = New Size(536, 20)
        chkSynonymeNummer.StyleController = LayoutMain
        chkSynonymeNummer.TabIndex = 9
        ' 
        ' chkRegion
        ' 
        chkRegion.AccessibleDescription = "Zeigt das Feld Region in der Gruppen-Eingabe."
        chkRegion.AccessibleName = "Region"
        chkRegion.Location = New Point(12, 275)
        chkRegion.Name = "chkRegion"
        chkRegion.Properties.Caption = "Region"
        chkRegion.Size = New Size(536, 20)
        chkRegion.StyleController = LayoutMain
        chkRegion.TabIndex = 10
        ' 
        ' chkShapeInfo
        ' 
        chkShapeInfo.AccessibleDescription = "Zeigt das Feld Shape-Informationen in der Gruppen-Eingabe."
        chkShapeInfo.AccessibleName = "Shape-Informationen"
        chkShapeInfo.Location = New Point(12, 299)
        chkShapeInfo.Name = "chkShapeInfo"
        chkShapeInfo.Properties.Caption = "Shape-Informationen"
        chkShapeInfo.Size = New Size(536, 20)
        chkShapeInfo.StyleController = LayoutMain
        chkShapeInfo.TabIndex = 11
        ' 
        ' chkHoehe
        ' 
        chkHoehe.AccessibleDescription = "Zeigt das Feld Höhe in der Gruppen-Eingabe."
        chkHoehe.AccessibleName = "Höhe"
        chkHoehe.Location = New Point(12, 323)
        chkHoehe.Name = "chkHoehe"
        chkHoehe.Properties.Caption = "Höhe"
        chkHoehe.Size = New Size(536, 20)
        chkHoehe.StyleController = LayoutMain
        chkHoehe.TabIndex = 12
        ' 
        ' chkBiotop
        ' 
        chkBiotop.AccessibleDescription = "Zeigt das Feld Biotop in der Gruppen-Eingabe."
        chkBiotop.AccessibleName = "Biotop"
        chkBiotop.Location = New Point(12, 347)
        chkBiotop.Name = "chkBiotop"
        chkBiotop.Properties.Caption = "Biotop"
        chkBiotop.Size = New Size(536, 20)
        chkBiotop.StyleController = LayoutMain
        chkBiotop.TabIndex = 13
        ' 
        ' chkNachweistyp
        ' 
        chkNachweistyp.AccessibleDescription = "Zeigt das Feld Nachweistyp in der Gruppen-Eingabe."
        chkNachweistyp.AccessibleName = "Nachweistyp"
        chkNachweistyp.Location = New Point(12, 371)
        chkNachweistyp.Name = "chkNachweistyp"
        chkNachweistyp.Properties.Caption = "Nachweistyp"
        chkNachweistyp.Size = New Size(536, 20)
        chkNachweistyp.StyleController = LayoutMain
        chkNachweistyp.TabIndex = 14
        ' 
        ' chkAlter
        ' 
        chkAlter.AccessibleDescription = "Zeigt das Feld Alter in der Gruppen-Eingabe."
        chkAlter.AccessibleName = "Alter"
        chkAlter.Location = New Point(12, 395)
        chkAlter.Name = "chkAlter"
        chkAlter.Properties.Caption = "Alter"
        chkAlter.Size = New Size(536, 20)
        chkAlter.StyleController = LayoutMain
        chkAlter.TabIndex = 15
        ' 
        ' chkVerhalten
        ' 
        chkVerhalten.AccessibleDescription = "Zeigt das Feld Verhalten in der Gruppen-Eingabe."
        chkVerhalten.AccessibleName = "Verhalten"
        chkVerhalten.Location = New Point(12, 419)
        chkVerhalten.Name = "chkVerhalten"
        chkVerhalten.Properties.Caption = "Verhalten"
        chkVerhalten.Size = New Size(536, 20)
        chkVerhalten.StyleController = LayoutMain
        chkVerhalten.TabIndex = 16
        ' 
        ' chkQualitaet
        ' 
        chkQualitaet.AccessibleDescription = "Zeigt das Feld Qualität in der Gruppen-Eingabe."
        chkQualitaet.AccessibleName = "Qualität"
        chkQualitaet.Location = New Point(12, 443)
        chkQualitaet.Name = "chkQualitaet"
        chkQualitaet.Properties.Caption = "Qualität"
        chkQualitaet.Size = New Size(536, 20)
        chkQualitaet.StyleController = LayoutMain
        chkQualitaet.TabIndex = 17
        ' 
        ' chkReproduktion
        ' 
        chkReproduktion.AccessibleDescription = "Zeigt das Feld Reproduktion in der Gruppen-Eingabe."
        chkReproduktion.AccessibleName = "Reproduktion"
        chkReproduktion.Location = New Point(12, 467)
        chkReproduktion.Name = "chkReproduktion"
        chkReproduktion.Properties.Caption = "Reproduktion"
        chkReproduktion.Size = New Size(536, 20)
        chkReproduktion.StyleController = LayoutMain
        chkReproduktion.TabIndex = 18
        ' 
        ' chkAllochthonie
        ' 
        chkAllochthonie.AccessibleDescription = "Zeigt das Feld Allochthonie/Quartier in der Gruppen-Eingabe."
        chkAllochthonie.AccessibleName = "Allochthonie/Quartier"
        chkAllochthonie.Location = New Point(12, 491)
        chkAllochthonie.Name = "chkAllochthonie"
        chkAllochthonie.Properties.Caption = "Allochthonie/Quartier"
        chkAllochthonie.Size = New Size(536, 20)
        chkAllochthonie.StyleController = LayoutMain
        chkAllochthonie.TabIndex = 19
        ' 
        ' chkAnzahl
        ' 
        chkAnzahl.AccessibleDescription = "Zeigt das Feld Anzahl in der Gruppen-Eingabe."
        chkAnzahl.AccessibleName = "Anzahl"
        chkAnzahl.Location = New Point(12, 515)
        chkAnzahl.Name = "chkAnzahl"
        chkAnzahl.Properties.Caption = "Anzahl"
        chkAnzahl.Size = New Size(536, 20)
        chkAnzahl.StyleController = LayoutMain
        chkAnzahl.TabIndex = 20
        ' 
        ' chkEinheit
        ' 
        chkEinheit.AccessibleDescription = "Zeigt das Feld Einheit in der Gruppen-Eingabe."
        chkEinheit.AccessibleName = "Einheit"
        chkEinheit.Location = New Point(12, 539)
        chkEinheit.Name = "chkEinheit"
        chkEinheit.Properties.Caption = "Einheit"
        chkEinheit.Size = New Size(536, 20)
        chkEinheit.StyleController = LayoutMain
        chkEinheit.TabIndex = 21
        ' 
        ' chkNachweissicherheit
        ' 
        chkNachweissicherheit.AccessibleDescription = "Zeigt das Feld Nachweissicherheit in der Gruppen-Eingabe."
        chkNachweissicherheit.AccessibleName = "Nachweissicherheit"
        chkNachweissicherheit.Location = New Point(12, 563)
        chkNachweissicherheit.Name = "chkNachweissicherheit"
        chkNachweissicherheit.Properties.Caption = "Nachweissicherheit"
        chkNachweissicherheit.Size = New Size(536, 20)
        chkNachweissicherheit.StyleController = LayoutMain
        chkNachweissicherheit.TabIndex = 22
        ' 
        ' chkSubstrat
        ' 
        chkSubstrat.AccessibleDescription = "Zeigt das Feld Substrat (Pflanzen, Pilze) in der Gruppen-Eingabe."
        chkSubstrat.AccessibleName = "Substrat (Pflanzen, Pilze)"
        chkSubstrat.Location = New Point(12, 587)
        chkSubstrat.Name = "chkSubstrat"
        chkSubstrat.Properties.Caption = "Substrat (Pflanzen, Pilze)"
        chkSubstrat.Size = New Size(536, 20)
        chkSubstrat.StyleController = LayoutMain
        chkSubstrat.TabIndex = 23
        ' 
        ' chkSubstratzustand
        ' 
        chkSubstratzustand.AccessibleDescription = "Zeigt das Feld Substratzustand (Pflanzen, Pilze) in der Gruppen-Eingabe."
        chkSubstratzustand.AccessibleName = "Substratzustand (Pflanzen, Pilze)"
        chkSubstratzustand.Location = New Point(12, 611)
        chkSubstratzustand.Name = "chkSubstratzustand"
        chkSubstratzustand.Properties.Caption = "Substratzustand (Pflanzen, Pilze)"
        chkSubstratzustand.Size = New Size(536, 20)
        chkSubstratzustand.StyleController = LayoutMain
        chkSubstratzustand.TabIndex = 24
        ' 
        ' chkTraegerbaum
        ' 
        chkTraegerbaum.AccessibleDescription = "Zeigt das Feld Trägerbaum (Pflanzen, Pilze) in der Gruppen-Eingabe."
        chkTraegerbaum.AccessibleName = "Trägerbaum (Pflanzen, Pilze)"
        chkTraegerbaum.Location = New Point(12, 635)
        chkTraegerbaum.Name = "chkTraegerbaum"
        chkTraegerbaum.Properties.Caption = "Trägerbaum (Pflanzen, Pilze)"
        chkTraegerbaum.Size = New Size(536, 20)
        chkTraegerbaum.StyleController = LayoutMain
        chkTraegerbaum.TabIndex = 25
        ' 
        ' chkDeckungsgrad
        ' 
        chkDeckungsgrad.AccessibleDescription = "Zeigt das Feld Deckungsgrad (Pflanzen, Pilze) in der Gruppen-Eingabe."
        chkDeckungsgrad.AccessibleName = "Deckungsgrad (Pflanzen, Pilze)"
        chkDeckungsgrad.Location = New Point(12, 659)
        chkDeckungsgrad.Name = "chkDeckungsgrad"
        chkDeckungsgrad.Properties.Caption = "Deckungsgrad (Pflanzen, Pilze)"
        chkDeckungsgrad.Size = New Size(536, 20)
        chkDeckungsgrad.StyleController = LayoutMain
        chkDeckungsgrad.TabIndex = 26
        ' 
        ' chkBluehend
        ' 
        chkBluehend.AccessibleDescription = "Zeigt das Feld Anzahl blühend/nicht blühend in der Gruppen-Eingabe."
        chkBluehend.AccessibleName = "Anzahl blühend/nicht blühend"
        chkBluehend.Location = New Point(12, 683)
        chkBluehend.Name = "chkBluehend"
        chkBluehend.Properties.Caption = "Anzahl blühend/nicht blühend"
        chkBluehend.Size = New Size(536, 20)
        chkBluehend.StyleController = LayoutMain
        chkBluehend.TabIndex = 27
        ' 
        ' chkAnzahl_maennlich
        ' 
        chkAnzahl_maennlich.AccessibleDescription = "Zeigt das Feld Anzahl männlich/weiblich in der Gruppen-Eingabe."
        chkAnzahl_maennlich.AccessibleName = "Anzahl männlich/weiblich"
        chkAnzahl_maennlich.Location = New Point(12, 707)
        chkAnzahl_maennlich.Name = "chkAnzahl_maennlich"
        chkAnzahl_maennlich.Properties.Caption = "Anzahl männlich/weiblich"
        chkAnzahl_maennlich.Size = New Size(536, 20)
        chkAnzahl_maennlich.StyleController = LayoutMain
        chkAnzahl_maennlich.TabIndex = 28
        ' 
        ' chkDetails
        ' 
        chkDetails.AccessibleDescription = "Zeigt das Feld Details zur Anzahl in der Gruppen-Eingabe."
        chkDetails.AccessibleName = "Details zur Anzahl"
        chkDetails.Location = New Point(12, 731)
        chkDetails.Name = "chkDetails"
        chkDetails.Properties.Caption = "Details zur Anzahl"
        chkDetails.Size = New Size(536, 20)
        chkDetails.StyleController = LayoutMain
        chkDetails.TabIndex = 29
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpFelder, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(560, 420)
        Root.TextVisible = False
        ' 
        ' grpFelder
        ' 
        grpFelder.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDatumsgenauigkeit, itemBestimmer, itemWeitereBeobachter, itemSammlung, itemQuelle, itemHerkunft, itemFlagService, itemHerausgabe, itemVerwendung, itemSynonymeNummer, itemRegion, itemShapeInfo, itemHoehe, itemBiotop, itemNachweistyp, itemAlter, itemVerhalten, itemQualitaet, itemReproduktion, itemAllochthonie, itemAnzahl, itemEinheit, itemNachweissicherheit, itemSubstrat, itemSubstratzustand, itemTraegerbaum, itemDeckungsgrad, itemBluehend, itemAnzahl_maennlich, itemDetails})
        grpFelder.Location = New Point(0, 0)
        grpFelder.Name = "grpFelder"
        grpFelder.Size = New Size(560, 743)
        grpFelder.Text = "Sichtbarkeit von Eingabefeldern in der Gruppen-Eingabe"
        ' 
        ' itemDatumsgenauigkeit
        ' 
        itemDatumsgenauigkeit.Control = chkDatumsgenauigkeit
        itemDatumsgenauigkeit.Location = New Point(0, 0)
        itemDatumsgenauigkeit.Name = "itemDatumsgenauigkeit"
        itemDatumsgenauigkeit.Size = New Size(540, 24)
        itemDatumsgenauigkeit.TextVisible = False
        ' 
        ' itemBestimmer
        ' 
        itemBestimmer.Control = chkBestimmer
        itemBestimmer.Location = New Point(0, 24)
        itemBestimmer.Name = "itemBestimmer"
        itemBestimmer.Size = New Size(540, 24)
        itemBestimmer.TextVisible = False
        ' 
        ' itemWeitereBeobachter
        ' 
        itemWeitereBeobachter.Control = chkWeitereBeobachter
        itemWeitereBeobachter.Location = New Point(0, 48)
        itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        itemWeitereBeobachter.Size = New Size(540, 24)
        itemWeitereBeobachter.TextVisible = False
        ' 
        ' itemSammlung
        ' 
        itemSammlung.Control = chkSammlung
        itemSammlung.Location = New Point(0, 72)
        itemSammlung.Name = "itemSammlung"
        itemSammlung.Size = New Size(540, 24)
        itemSammlung.TextVisible = False
        ' 
        ' itemQuelle
        ' 
        itemQuelle.Control = chkQuelle
        itemQuelle.Location = New Point(0, 96)
        itemQuelle.Name = "itemQuelle"
        itemQuelle.Size = New Size(540, 24)
        itemQuelle.TextVisible = False
        ' 
        ' itemHerkunft
        ' 
        itemHerkunft.Control = chkHerkunft
        itemHerkunft.Location = New Point(0, 120)
        itemHerkunft.Name = "itemHerkunft"
        itemHerkunft.Size = New Size(540, 24)
        itemHerkunft.TextVisible = False
        ' 
        ' itemFlagService
        ' 
        itemFlagService.Control = chkFlagService
        itemFlagService.Location = New Point(0, 144)
        itemFlagService.Name = "itemFlagService"
        itemFlagService.Size = New Size(540, 24)
        itemFlagService.TextVisible = False
        ' 
        ' itemHerausgabe
        ' 
        itemHerausgabe.Control = chkHerausgabe
        itemHerausgabe.Location = New Point(0, 168)
        itemHerausgabe.Name = "itemHerausgabe"
        itemHerausgabe.Size = New Size(540, 24)
        itemHerausgabe.TextVisible = False
        ' 
        ' itemVerwendung
        ' 
        itemVerwendung.Control = chkVerwendung
        itemVerwendung.Location = New Point(0, 192)
        itemVerwendung.Name = "itemVerwendung"
        itemVerwendung.Size = New Size(540, 24)
        itemVerwendung.TextVisible = False
        ' 
        ' itemSynonymeNummer
        ' 
        itemSynonymeNummer.Control = chkSynonymeNummer
        itemSynonymeNummer.Location = New Point(0, 216)
        itemSynonymeNummer.Name = "itemSynonymeNummer"
        itemSynonymeNummer.Size = New Size(540, 24)
        itemSynonymeNummer.TextVisible = False
        ' 
        ' itemRegion
        ' 
        itemRegion.Control = chkRegion
        itemRegion.Location = New Point(0, 240)
        itemRegion.Name = "itemRegion"
        itemRegion.Size = New Size(540, 24)
        itemRegion.TextVisible = False
        ' 
        ' itemShapeInfo
        ' 
        itemShapeInfo.Control = chkShapeInfo
        itemShapeInfo.Location = New Point(0, 264)
        itemShapeInfo.Name = "itemShapeInfo"
        itemShapeInfo.Size = New Size(540, 24)
        itemShapeInfo.TextVisible = False
        ' 
        ' itemHoehe
        ' 
        itemHoehe.Control = chkHoehe
        itemHoehe.Location = New Point(0, 288)
        itemHoehe.Name = "itemHoehe"
        itemHoehe.Size = New Size(540, 24)
        itemHoehe.TextVisible = False
        ' 
        ' itemBiotop
        ' 
        itemBiotop.Control = chkBiotop
        itemBiotop.Location = New Point(0, 312)
        itemBiotop.Name = "itemBiotop"
        itemBiotop.Size = New Size(540, 24)
        itemBiotop.TextVisible = False
        ' 
        ' itemNachweistyp
        ' 
        itemNachweistyp.Control = chkNachweistyp
        itemNachweistyp.Location = New Point(0, 336)
        itemNachweistyp.Name = "itemNachweistyp"
        itemNachweistyp.Size = New Size(540, 24)
        itemNachweistyp.TextVisible = False
        ' 
        ' itemAlter
        ' 
        itemAlter.Control = chkAlter
        itemAlter.Location = New Point(0, 360)
        itemAlter.Name = "itemAlter"
        itemAlter.Size = New Size(540, 24)
        itemAlter.TextVisible = False
        ' 
        ' itemVerhalten
        ' 
        itemVerhalten.Control = chkVerhalten
        itemVerhalten.Location = New Point(0, 384)
        itemVerhalten.Name = "itemVerhalten"
        itemVerhalten.Size = New Size(540, 24)
        itemVerhalten.TextVisible = False
        ' 
        ' itemQualitaet
        ' 
        itemQualitaet.Control = chkQualitaet
        itemQualitaet.Location = New Point(0, 408)
        itemQualitaet.Name = "itemQualitaet"
        itemQualitaet.Size = New Size(540, 24)
        itemQualitaet.TextVisible = False
        ' 
        ' itemReproduktion
        ' 
        itemReproduktion.Control = chkReproduktion
        itemReproduktion.Location = New Point(0, 432)
        itemReproduktion.Name = "itemReproduktion"
        itemReproduktion.Size = New Size(540, 24)
        itemReproduktion.TextVisible = False
        ' 
        ' itemAllochthonie
        ' 
        itemAllochthonie.Control = chkAllochthonie
        itemAllochthonie.Location = New Point(0, 456)
        itemAllochthonie.Name = "itemAllochthonie"
        itemAllochthonie.Size = New Size(540, 24)
        itemAllochthonie.TextVisible = False
        ' 
        ' itemAnzahl
        ' 
        itemAnzahl.Control = chkAnzahl
        itemAnzahl.Location = New Point(0, 480)
        itemAnzahl.Name = "itemAnzahl"
        itemAnzahl.Size = New Size(540, 24)
        itemAnzahl.TextVisible = False
        ' 
        ' itemEinheit
        ' 
        itemEinheit.Control = chkEinheit
        itemEinheit.Location = New Point(0, 504)
        itemEinheit.Name = "itemEinheit"
        itemEinheit.Size = New Size(540, 24)
        itemEinheit.TextVisible = False
        ' 
        ' itemNachweissicherheit
        ' 
        itemNachweissicherheit.Control = chkNachweissicherheit
        itemNachweissicherheit.Location = New Point(0, 528)
        itemNachweissicherheit.Name = "itemNachweissicherheit"
        itemNachweissicherheit.Size = New Size(540, 24)
        itemNachweissicherheit.TextVisible = False
        ' 
        ' itemSubstrat
        ' 
        itemSubstrat.Control = chkSubstrat
        itemSubstrat.Location = New Point(0, 552)
        itemSubstrat.Name = "itemSubstrat"
        itemSubstrat.Size = New Size(540, 24)
        itemSubstrat.TextVisible = False
        ' 
        ' itemSubstratzustand
        ' 
        itemSubstratzustand.Control = chkSubstratzustand
        itemSubstratzustand.Location = New Point(0, 576)
        itemSubstratzustand.Name = "itemSubstratzustand"
        itemSubstratzustand.Size = New Size(540, 24)
        itemSubstratzustand.TextVisible = False
        ' 
        ' itemTraegerbaum
        ' 
        itemTraegerbaum.Control = chkTraegerbaum
        itemTraegerbaum.Location = New Point(0, 600)
        itemTraegerbaum.Name = "itemTraegerbaum"
        itemTraegerbaum.Size = New Size(540, 24)
        itemTraegerbaum.TextVisible = False
        ' 
        ' itemDeckungsgrad
        ' 
        itemDeckungsgrad.Control = chkDeckungsgrad
        itemDeckungsgrad.Location = New Point(0, 624)
        itemDeckungsgrad.Name = "itemDeckungsgrad"
        itemDeckungsgrad.Size = New Size(540, 24)
        itemDeckungsgrad.TextVisible = False
        ' 
        ' itemBluehend
        ' 
        itemBluehend.Control = chkBluehend
        itemBluehend.Location = New Point(0, 648)
        itemBluehend.Name = "itemBluehend"
        itemBluehend.Size = New Size(540, 24)
        itemBluehend.TextVisible = False
        ' 
        ' itemAnzahl_maennlich
        ' 
        itemAnzahl_maennlich.Control = chkAnzahl_maennlich
        itemAnzahl_maennlich.Location = New Point(0, 672)
        itemAnzahl_maennlich.Name = "itemAnzahl_maennlich"
        itemAnzahl_maennlich.Size = New Size(540, 24)
        itemAnzahl_maennlich.TextVisible = False
        ' 
        ' itemDetails
        ' 
        itemDetails.Control = chkDetails
        itemDetails.Location = New Point(0, 696)
        itemDetails.Name = "itemDetails"
        itemDetails.Size = New Size(540, 24)
        itemDetails.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 743)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(560, 24)
        ' 
        ' ctlSichtbarkeitGroup
        ' 
        AutoScaleMode = AutoScaleMode.Inherit
        Controls.Add(LayoutMain)
        Name = "ctlSichtbarkeitGroup"
        Size = New Size(560, 420)
        DirectCast(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        DirectCast(chkDatumsgenauigkeit.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkBestimmer.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkWeitereBeobachter.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkSammlung.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkQuelle.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkHerkunft.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkFlagService.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkHerausgabe.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkVerwendung.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkSynonymeNummer.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkRegion.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkShapeInfo.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkHoehe.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkBiotop.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkNachweistyp.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkAlter.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkVerhalten.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkQualitaet.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkReproduktion.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkAllochthonie.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkAnzahl.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkEinheit.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkNachweissicherheit.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkSubstrat.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkSubstratzustand.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkTraegerbaum.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkDeckungsgrad.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkBluehend.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkAnzahl_maennlich.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkDetails.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Root, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpFelder, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDatumsgenauigkeit, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemBestimmer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemWeitereBeobachter, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSammlung, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemQuelle, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemHerkunft, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemFlagService, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemHerausgabe, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemVerwendung, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSynonymeNummer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemRegion, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeInfo, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemHoehe, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemBiotop, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemNachweistyp, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemAlter, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemVerhalten, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemQualitaet, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemReproduktion, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemAllochthonie, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemAnzahl, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemEinheit, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemNachweissicherheit, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSubstrat, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSubstratzustand, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemTraegerbaum, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDeckungsgrad, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemBluehend, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemAnzahl_maennlich, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDetails, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(spaceRest, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkDatumsgenauigkeit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWeitereBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSammlung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkFlagService As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerausgabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSynonymeNummer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRegion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShapeInfo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHoehe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBiotop As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNachweistyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerhalten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQualitaet As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkReproduktion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllochthonie As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEinheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNachweissicherheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubstrat As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubstratzustand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTraegerbaum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDeckungsgrad As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBluehend As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl_maennlich As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDetails As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumsgenauigkeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFlagService As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonymeNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAllochthonie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweissicherheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubstrat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubstratzustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTraegerbaum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDeckungsgrad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBluehend As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl_maennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
