Imports DevExpress.Utils
Imports DevExpress.XtraLayout

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlSichtbarkeit
    Inherits ctlOptionsseite

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkDatumsgenauigkeit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWeitereBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSynchronisation = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLiteratur = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSynonymeNummer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRegion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShapeInfo = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHoehe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBiotop = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAlter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQualitaet = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllochthonie = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubstrat = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubstratzustand = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTraegerbaum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDeckungsgrad = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEinheit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNachweissicherheit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAnzahl_maennlich = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBluehend = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDurchgang = New DevExpress.XtraEditors.CheckEdit()
        Me.chkGeprueftAm = New DevExpress.XtraEditors.CheckEdit()
        Me.chkGeprueftVon = New DevExpress.XtraEditors.CheckEdit()
        Me.chkGeprueftInfo = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMasse = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLenUnterarm = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLen5Finger = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLenDaumen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMerkmal = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatumsgenauigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSynonymeNummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHoehe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAlter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAllochthonie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSubstrat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSubstratzustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTraegerbaum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDeckungsgrad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweissicherheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_maennlich = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBluehend = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDurchgang = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeprueftAm = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeprueftVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeprueftInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLenUnterarm = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLen5Finger = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLenDaumen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMerkmal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDatumsgenauigkeit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWeitereBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSynchronisation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLiteratur.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSynonymeNummer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShapeInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHoehe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBiotop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAlter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQualitaet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllochthonie.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubstrat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubstratzustand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTraegerbaum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeckungsgrad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNachweissicherheit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnzahl_maennlich.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBluehend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDurchgang.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGeprueftAm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGeprueftVon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGeprueftInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMasse.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLenUnterarm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLen5Finger.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLenDaumen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMerkmal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumsgenauigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLiteratur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSynonymeNummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAlter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAllochthonie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSubstrat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSubstratzustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTraegerbaum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeckungsgrad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweissicherheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_maennlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBluehend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDurchgang, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeprueftAm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeprueftVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeprueftInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLenUnterarm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLen5Finger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLenDaumen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMerkmal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkDatumsgenauigkeit)
        Me.LayoutMain.Controls.Add(Me.chkBestimmer)
        Me.LayoutMain.Controls.Add(Me.chkWeitereBeobachter)
        Me.LayoutMain.Controls.Add(Me.chkSammlung)
        Me.LayoutMain.Controls.Add(Me.chkQuelle)
        Me.LayoutMain.Controls.Add(Me.chkHerkunft)
        Me.LayoutMain.Controls.Add(Me.chkSynchronisation)
        Me.LayoutMain.Controls.Add(Me.chkHerausgabe)
        Me.LayoutMain.Controls.Add(Me.chkVerwendung)
        Me.LayoutMain.Controls.Add(Me.chkLiteratur)
        Me.LayoutMain.Controls.Add(Me.chkSynonymeNummer)
        Me.LayoutMain.Controls.Add(Me.chkRegion)
        Me.LayoutMain.Controls.Add(Me.chkShapeInfo)
        Me.LayoutMain.Controls.Add(Me.chkHoehe)
        Me.LayoutMain.Controls.Add(Me.chkBiotop)
        Me.LayoutMain.Controls.Add(Me.chkAlter)
        Me.LayoutMain.Controls.Add(Me.chkQualitaet)
        Me.LayoutMain.Controls.Add(Me.chkAllochthonie)
        Me.LayoutMain.Controls.Add(Me.chkSubstrat)
        Me.LayoutMain.Controls.Add(Me.chkSubstratzustand)
        Me.LayoutMain.Controls.Add(Me.chkTraegerbaum)
        Me.LayoutMain.Controls.Add(Me.chkDeckungsgrad)
        Me.LayoutMain.Controls.Add(Me.chkEinheit)
        Me.LayoutMain.Controls.Add(Me.chkNachweissicherheit)
        Me.LayoutMain.Controls.Add(Me.chkAnzahl_maennlich)
        Me.LayoutMain.Controls.Add(Me.chkBluehend)
        Me.LayoutMain.Controls.Add(Me.chkDetails)
        Me.LayoutMain.Controls.Add(Me.chkDurchgang)
        Me.LayoutMain.Controls.Add(Me.chkGeprueftAm)
        Me.LayoutMain.Controls.Add(Me.chkGeprueftVon)
        Me.LayoutMain.Controls.Add(Me.chkGeprueftInfo)
        Me.LayoutMain.Controls.Add(Me.chkMasse)
        Me.LayoutMain.Controls.Add(Me.chkLenUnterarm)
        Me.LayoutMain.Controls.Add(Me.chkLen5Finger)
        Me.LayoutMain.Controls.Add(Me.chkLenDaumen)
        Me.LayoutMain.Controls.Add(Me.chkMerkmal)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkDatumsgenauigkeit
        '
        Me.chkDatumsgenauigkeit.AccessibleDescription = "Zeigt das Feld Datumsgenauigkeit in der Eingabe-Ansicht."
        Me.chkDatumsgenauigkeit.AccessibleName = "Datumsgenauigkeit"
        Me.chkDatumsgenauigkeit.Location = New System.Drawing.Point(12, 35)
        Me.chkDatumsgenauigkeit.Name = "chkDatumsgenauigkeit"
        Me.chkDatumsgenauigkeit.Properties.Caption = "Datumsgenauigkeit"
        Me.chkDatumsgenauigkeit.Size = New System.Drawing.Size(536, 20)
        Me.chkDatumsgenauigkeit.StyleController = Me.LayoutMain
        Me.chkDatumsgenauigkeit.TabIndex = 0
        '
        'chkBestimmer
        '
        Me.chkBestimmer.AccessibleDescription = "Zeigt das Feld Bestimmer in der Eingabe-Ansicht."
        Me.chkBestimmer.AccessibleName = "Bestimmer"
        Me.chkBestimmer.Location = New System.Drawing.Point(12, 59)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Properties.Caption = "Bestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(536, 20)
        Me.chkBestimmer.StyleController = Me.LayoutMain
        Me.chkBestimmer.TabIndex = 1
        '
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.AccessibleDescription = "Zeigt das Feld Weitere Beobachter in der Eingabe-Ansicht."
        Me.chkWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(12, 83)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Properties.Caption = "Weitere Beobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(536, 20)
        Me.chkWeitereBeobachter.StyleController = Me.LayoutMain
        Me.chkWeitereBeobachter.TabIndex = 2
        '
        'chkSammlung
        '
        Me.chkSammlung.AccessibleDescription = "Zeigt das Feld Sammlung in der Eingabe-Ansicht."
        Me.chkSammlung.AccessibleName = "Sammlung"
        Me.chkSammlung.Location = New System.Drawing.Point(12, 107)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Properties.Caption = "Sammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(536, 20)
        Me.chkSammlung.StyleController = Me.LayoutMain
        Me.chkSammlung.TabIndex = 3
        '
        'chkQuelle
        '
        Me.chkQuelle.AccessibleDescription = "Zeigt das Feld Quelle in der Eingabe-Ansicht."
        Me.chkQuelle.AccessibleName = "Quelle"
        Me.chkQuelle.Location = New System.Drawing.Point(12, 131)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Properties.Caption = "Quelle"
        Me.chkQuelle.Size = New System.Drawing.Size(536, 20)
        Me.chkQuelle.StyleController = Me.LayoutMain
        Me.chkQuelle.TabIndex = 4
        '
        'chkHerkunft
        '
        Me.chkHerkunft.AccessibleDescription = "Zeigt das Feld Herkunft in der Eingabe-Ansicht."
        Me.chkHerkunft.AccessibleName = "Herkunft"
        Me.chkHerkunft.Location = New System.Drawing.Point(12, 155)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Properties.Caption = "Herkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(536, 20)
        Me.chkHerkunft.StyleController = Me.LayoutMain
        Me.chkHerkunft.TabIndex = 5
        '
        'chkSynchronisation
        '
        Me.chkSynchronisation.AccessibleDescription = "Zeigt das Feld Synchronisation in der Eingabe-Ansicht."
        Me.chkSynchronisation.AccessibleName = "Synchronisation"
        Me.chkSynchronisation.Location = New System.Drawing.Point(12, 179)
        Me.chkSynchronisation.Name = "chkSynchronisation"
        Me.chkSynchronisation.Properties.Caption = "Synchronisation"
        Me.chkSynchronisation.Size = New System.Drawing.Size(536, 20)
        Me.chkSynchronisation.StyleController = Me.LayoutMain
        Me.chkSynchronisation.TabIndex = 6
        '
        'chkHerausgabe
        '
        Me.chkHerausgabe.AccessibleDescription = "Zeigt das Feld Herausgabegenauigkeit in der Eingabe-Ansicht."
        Me.chkHerausgabe.AccessibleName = "Herausgabegenauigkeit"
        Me.chkHerausgabe.Location = New System.Drawing.Point(12, 203)
        Me.chkHerausgabe.Name = "chkHerausgabe"
        Me.chkHerausgabe.Properties.Caption = "Herausgabegenauigkeit"
        Me.chkHerausgabe.Size = New System.Drawing.Size(536, 20)
        Me.chkHerausgabe.StyleController = Me.LayoutMain
        Me.chkHerausgabe.TabIndex = 7
        '
        'chkVerwendung
        '
        Me.chkVerwendung.AccessibleDescription = "Zeigt das Feld Verwendung in der Eingabe-Ansicht."
        Me.chkVerwendung.AccessibleName = "Verwendung"
        Me.chkVerwendung.Location = New System.Drawing.Point(12, 227)
        Me.chkVerwendung.Name = "chkVerwendung"
        Me.chkVerwendung.Properties.Caption = "Verwendung"
        Me.chkVerwendung.Size = New System.Drawing.Size(536, 20)
        Me.chkVerwendung.StyleController = Me.LayoutMain
        Me.chkVerwendung.TabIndex = 8
        '
        'chkLiteratur
        '
        Me.chkLiteratur.AccessibleDescription = "Zeigt das Feld Literatur in der Eingabe-Ansicht."
        Me.chkLiteratur.AccessibleName = "Literatur"
        Me.chkLiteratur.Location = New System.Drawing.Point(12, 251)
        Me.chkLiteratur.Name = "chkLiteratur"
        Me.chkLiteratur.Properties.Caption = "Literatur"
        Me.chkLiteratur.Size = New System.Drawing.Size(536, 20)
        Me.chkLiteratur.StyleController = Me.LayoutMain
        Me.chkLiteratur.TabIndex = 9
        '
        'chkSynonymeNummer
        '
        Me.chkSynonymeNummer.AccessibleDescription = "Zeigt das Feld Synonyme/Nummer in der Eingabe-Ansicht."
        Me.chkSynonymeNummer.AccessibleName = "Synonyme/Nummer"
        Me.chkSynonymeNummer.Location = New System.Drawing.Point(12, 275)
        Me.chkSynonymeNummer.Name = "chkSynonymeNummer"
        Me.chkSynonymeNummer.Properties.Caption = "Synonyme/Nummer"
        Me.chkSynonymeNummer.Size = New System.Drawing.Size(536, 20)
        Me.chkSynonymeNummer.StyleController = Me.LayoutMain
        Me.chkSynonymeNummer.TabIndex = 10
        '
        'chkRegion
        '
        Me.chkRegion.AccessibleDescription = "Zeigt das Feld Region in der Eingabe-Ansicht."
        Me.chkRegion.AccessibleName = "Region"
        Me.chkRegion.Location = New System.Drawing.Point(12, 299)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Properties.Caption = "Region"
        Me.chkRegion.Size = New System.Drawing.Size(536, 20)
        Me.chkRegion.StyleController = Me.LayoutMain
        Me.chkRegion.TabIndex = 11
        '
        'chkShapeInfo
        '
        Me.chkShapeInfo.AccessibleDescription = "Zeigt das Feld Shape-Informationen in der Eingabe-Ansicht."
        Me.chkShapeInfo.AccessibleName = "Shape-Informationen"
        Me.chkShapeInfo.Location = New System.Drawing.Point(12, 323)
        Me.chkShapeInfo.Name = "chkShapeInfo"
        Me.chkShapeInfo.Properties.Caption = "Shape-Informationen"
        Me.chkShapeInfo.Size = New System.Drawing.Size(536, 20)
        Me.chkShapeInfo.StyleController = Me.LayoutMain
        Me.chkShapeInfo.TabIndex = 12
        '
        'chkHoehe
        '
        Me.chkHoehe.AccessibleDescription = "Zeigt das Feld Höhe in der Eingabe-Ansicht."
        Me.chkHoehe.AccessibleName = "Höhe"
        Me.chkHoehe.Location = New System.Drawing.Point(12, 347)
        Me.chkHoehe.Name = "chkHoehe"
        Me.chkHoehe.Properties.Caption = "Höhe"
        Me.chkHoehe.Size = New System.Drawing.Size(536, 20)
        Me.chkHoehe.StyleController = Me.LayoutMain
        Me.chkHoehe.TabIndex = 13
        '
        'chkBiotop
        '
        Me.chkBiotop.AccessibleDescription = "Zeigt das Feld Biotop in der Eingabe-Ansicht."
        Me.chkBiotop.AccessibleName = "Biotop"
        Me.chkBiotop.Location = New System.Drawing.Point(12, 371)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Properties.Caption = "Biotop"
        Me.chkBiotop.Size = New System.Drawing.Size(536, 20)
        Me.chkBiotop.StyleController = Me.LayoutMain
        Me.chkBiotop.TabIndex = 14
        '
        'chkAlter
        '
        Me.chkAlter.AccessibleDescription = "Zeigt das Feld Alter in der Eingabe-Ansicht."
        Me.chkAlter.AccessibleName = "Alter"
        Me.chkAlter.Location = New System.Drawing.Point(12, 395)
        Me.chkAlter.Name = "chkAlter"
        Me.chkAlter.Properties.Caption = "Alter"
        Me.chkAlter.Size = New System.Drawing.Size(536, 20)
        Me.chkAlter.StyleController = Me.LayoutMain
        Me.chkAlter.TabIndex = 15
        '
        'chkQualitaet
        '
        Me.chkQualitaet.AccessibleDescription = "Zeigt das Feld Qualität in der Eingabe-Ansicht."
        Me.chkQualitaet.AccessibleName = "Qualität"
        Me.chkQualitaet.Location = New System.Drawing.Point(12, 419)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Properties.Caption = "Qualität"
        Me.chkQualitaet.Size = New System.Drawing.Size(536, 20)
        Me.chkQualitaet.StyleController = Me.LayoutMain
        Me.chkQualitaet.TabIndex = 16
        '
        'chkAllochthonie
        '
        Me.chkAllochthonie.AccessibleDescription = "Zeigt das Feld Allochthonie/Quartier in der Eingabe-Ansicht."
        Me.chkAllochthonie.AccessibleName = "Allochthonie/Quartier"
        Me.chkAllochthonie.Location = New System.Drawing.Point(12, 443)
        Me.chkAllochthonie.Name = "chkAllochthonie"
        Me.chkAllochthonie.Properties.Caption = "Allochthonie/Quartier"
        Me.chkAllochthonie.Size = New System.Drawing.Size(536, 20)
        Me.chkAllochthonie.StyleController = Me.LayoutMain
        Me.chkAllochthonie.TabIndex = 17
        '
        'chkSubstrat
        '
        Me.chkSubstrat.AccessibleDescription = "Zeigt das Feld Substrat (Pflanzen, Pilze) in der Eingabe-Ansicht."
        Me.chkSubstrat.AccessibleName = "Substrat (Pflanzen, Pilze)"
        Me.chkSubstrat.Location = New System.Drawing.Point(12, 467)
        Me.chkSubstrat.Name = "chkSubstrat"
        Me.chkSubstrat.Properties.Caption = "Substrat (Pflanzen, Pilze)"
        Me.chkSubstrat.Size = New System.Drawing.Size(536, 20)
        Me.chkSubstrat.StyleController = Me.LayoutMain
        Me.chkSubstrat.TabIndex = 18
        '
        'chkSubstratzustand
        '
        Me.chkSubstratzustand.AccessibleDescription = "Zeigt das Feld Substratzustand (Pflanzen, Pilze) in der Eingabe-Ansicht."
        Me.chkSubstratzustand.AccessibleName = "Substratzustand (Pflanzen, Pilze)"
        Me.chkSubstratzustand.Location = New System.Drawing.Point(12, 491)
        Me.chkSubstratzustand.Name = "chkSubstratzustand"
        Me.chkSubstratzustand.Properties.Caption = "Substratzustand (Pflanzen, Pilze)"
        Me.chkSubstratzustand.Size = New System.Drawing.Size(536, 20)
        Me.chkSubstratzustand.StyleController = Me.LayoutMain
        Me.chkSubstratzustand.TabIndex = 19
        '
        'chkTraegerbaum
        '
        Me.chkTraegerbaum.AccessibleDescription = "Zeigt das Feld Trägerbaum (Pflanzen, Pilze) in der Eingabe-Ansicht."
        Me.chkTraegerbaum.AccessibleName = "Trägerbaum (Pflanzen, Pilze)"
        Me.chkTraegerbaum.Location = New System.Drawing.Point(12, 515)
        Me.chkTraegerbaum.Name = "chkTraegerbaum"
        Me.chkTraegerbaum.Properties.Caption = "Trägerbaum (Pflanzen, Pilze)"
        Me.chkTraegerbaum.Size = New System.Drawing.Size(536, 20)
        Me.chkTraegerbaum.StyleController = Me.LayoutMain
        Me.chkTraegerbaum.TabIndex = 20
        '
        'chkDeckungsgrad
        '
        Me.chkDeckungsgrad.AccessibleDescription = "Zeigt das Feld Deckungsgrad (Pflanzen, Pilze) in der Eingabe-Ansicht."
        Me.chkDeckungsgrad.AccessibleName = "Deckungsgrad (Pflanzen, Pilze)"
        Me.chkDeckungsgrad.Location = New System.Drawing.Point(12, 539)
        Me.chkDeckungsgrad.Name = "chkDeckungsgrad"
        Me.chkDeckungsgrad.Properties.Caption = "Deckungsgrad (Pflanzen, Pilze)"
        Me.chkDeckungsgrad.Size = New System.Drawing.Size(536, 20)
        Me.chkDeckungsgrad.StyleController = Me.LayoutMain
        Me.chkDeckungsgrad.TabIndex = 21
        '
        'chkEinheit
        '
        Me.chkEinheit.AccessibleDescription = "Zeigt das Feld Einheit in der Eingabe-Ansicht."
        Me.chkEinheit.AccessibleName = "Einheit"
        Me.chkEinheit.Location = New System.Drawing.Point(12, 563)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Properties.Caption = "Einheit"
        Me.chkEinheit.Size = New System.Drawing.Size(536, 20)
        Me.chkEinheit.StyleController = Me.LayoutMain
        Me.chkEinheit.TabIndex = 22
        '
        'chkNachweissicherheit
        '
        Me.chkNachweissicherheit.AccessibleDescription = "Zeigt das Feld Nachweissicherheit in der Eingabe-Ansicht."
        Me.chkNachweissicherheit.AccessibleName = "Nachweissicherheit"
        Me.chkNachweissicherheit.Location = New System.Drawing.Point(12, 587)
        Me.chkNachweissicherheit.Name = "chkNachweissicherheit"
        Me.chkNachweissicherheit.Properties.Caption = "Nachweissicherheit"
        Me.chkNachweissicherheit.Size = New System.Drawing.Size(536, 20)
        Me.chkNachweissicherheit.StyleController = Me.LayoutMain
        Me.chkNachweissicherheit.TabIndex = 23
        '
        'chkAnzahl_maennlich
        '
        Me.chkAnzahl_maennlich.AccessibleDescription = "Zeigt das Feld Anzahl männlich/weiblich in der Eingabe-Ansicht."
        Me.chkAnzahl_maennlich.AccessibleName = "Anzahl männlich/weiblich"
        Me.chkAnzahl_maennlich.Location = New System.Drawing.Point(12, 611)
        Me.chkAnzahl_maennlich.Name = "chkAnzahl_maennlich"
        Me.chkAnzahl_maennlich.Properties.Caption = "Anzahl männlich/weiblich"
        Me.chkAnzahl_maennlich.Size = New System.Drawing.Size(536, 20)
        Me.chkAnzahl_maennlich.StyleController = Me.LayoutMain
        Me.chkAnzahl_maennlich.TabIndex = 24
        '
        'chkBluehend
        '
        Me.chkBluehend.AccessibleDescription = "Zeigt das Feld Anzahl blühend/nicht blühend (Pflanzen, Pilze) in der Eingabe-Ans" & _
    "icht."
        Me.chkBluehend.AccessibleName = "Anzahl blühend/nicht blühend (Pflanzen, Pilze)"
        Me.chkBluehend.Location = New System.Drawing.Point(12, 635)
        Me.chkBluehend.Name = "chkBluehend"
        Me.chkBluehend.Properties.Caption = "Anzahl blühend/nicht blühend (Pflanzen, Pilze)"
        Me.chkBluehend.Size = New System.Drawing.Size(536, 20)
        Me.chkBluehend.StyleController = Me.LayoutMain
        Me.chkBluehend.TabIndex = 25
        '
        'chkDetails
        '
        Me.chkDetails.AccessibleDescription = "Zeigt das Feld Details zur Anzahl in der Eingabe-Ansicht."
        Me.chkDetails.AccessibleName = "Details zur Anzahl"
        Me.chkDetails.Location = New System.Drawing.Point(12, 659)
        Me.chkDetails.Name = "chkDetails"
        Me.chkDetails.Properties.Caption = "Details zur Anzahl"
        Me.chkDetails.Size = New System.Drawing.Size(536, 20)
        Me.chkDetails.StyleController = Me.LayoutMain
        Me.chkDetails.TabIndex = 26
        '
        'chkDurchgang
        '
        Me.chkDurchgang.AccessibleDescription = "Zeigt das Feld Durchgang in der Eingabe-Ansicht."
        Me.chkDurchgang.AccessibleName = "Durchgang"
        Me.chkDurchgang.Location = New System.Drawing.Point(12, 683)
        Me.chkDurchgang.Name = "chkDurchgang"
        Me.chkDurchgang.Properties.Caption = "Durchgang"
        Me.chkDurchgang.Size = New System.Drawing.Size(536, 20)
        Me.chkDurchgang.StyleController = Me.LayoutMain
        Me.chkDurchgang.TabIndex = 27
        '
        'chkGeprueftAm
        '
        Me.chkGeprueftAm.AccessibleDescription = "Zeigt das Feld Geprüft am in der Eingabe-Ansicht."
        Me.chkGeprueftAm.AccessibleName = "Geprüft am"
        Me.chkGeprueftAm.Location = New System.Drawing.Point(12, 707)
        Me.chkGeprueftAm.Name = "chkGeprueftAm"
        Me.chkGeprueftAm.Properties.Caption = "Geprüft am"
        Me.chkGeprueftAm.Size = New System.Drawing.Size(536, 20)
        Me.chkGeprueftAm.StyleController = Me.LayoutMain
        Me.chkGeprueftAm.TabIndex = 28
        '
        'chkGeprueftVon
        '
        Me.chkGeprueftVon.AccessibleDescription = "Zeigt das Feld Geprüft von in der Eingabe-Ansicht."
        Me.chkGeprueftVon.AccessibleName = "Geprüft von"
        Me.chkGeprueftVon.Location = New System.Drawing.Point(12, 731)
        Me.chkGeprueftVon.Name = "chkGeprueftVon"
        Me.chkGeprueftVon.Properties.Caption = "Geprüft von"
        Me.chkGeprueftVon.Size = New System.Drawing.Size(536, 20)
        Me.chkGeprueftVon.StyleController = Me.LayoutMain
        Me.chkGeprueftVon.TabIndex = 29
        '
        'chkGeprueftInfo
        '
        Me.chkGeprueftInfo.AccessibleDescription = "Zeigt das Feld Geprüft (Info) in der Eingabe-Ansicht."
        Me.chkGeprueftInfo.AccessibleName = "Geprüft (Info)"
        Me.chkGeprueftInfo.Location = New System.Drawing.Point(12, 755)
        Me.chkGeprueftInfo.Name = "chkGeprueftInfo"
        Me.chkGeprueftInfo.Properties.Caption = "Geprüft (Info)"
        Me.chkGeprueftInfo.Size = New System.Drawing.Size(536, 20)
        Me.chkGeprueftInfo.StyleController = Me.LayoutMain
        Me.chkGeprueftInfo.TabIndex = 30
        '
        'chkMasse
        '
        Me.chkMasse.AccessibleDescription = "Zeigt das Feld Gewicht in der Eingabe-Ansicht."
        Me.chkMasse.AccessibleName = "Gewicht"
        Me.chkMasse.Location = New System.Drawing.Point(12, 779)
        Me.chkMasse.Name = "chkMasse"
        Me.chkMasse.Properties.Caption = "Gewicht"
        Me.chkMasse.Size = New System.Drawing.Size(536, 20)
        Me.chkMasse.StyleController = Me.LayoutMain
        Me.chkMasse.TabIndex = 31
        '
        'chkLenUnterarm
        '
        Me.chkLenUnterarm.AccessibleDescription = "Zeigt das Feld Länge Unterarm in der Eingabe-Ansicht."
        Me.chkLenUnterarm.AccessibleName = "Länge Unterarm"
        Me.chkLenUnterarm.Location = New System.Drawing.Point(12, 803)
        Me.chkLenUnterarm.Name = "chkLenUnterarm"
        Me.chkLenUnterarm.Properties.Caption = "Länge Unterarm"
        Me.chkLenUnterarm.Size = New System.Drawing.Size(536, 20)
        Me.chkLenUnterarm.StyleController = Me.LayoutMain
        Me.chkLenUnterarm.TabIndex = 32
        '
        'chkLen5Finger
        '
        Me.chkLen5Finger.AccessibleDescription = "Zeigt das Feld Länge 5. Finger in der Eingabe-Ansicht."
        Me.chkLen5Finger.AccessibleName = "Länge 5. Finger"
        Me.chkLen5Finger.Location = New System.Drawing.Point(12, 827)
        Me.chkLen5Finger.Name = "chkLen5Finger"
        Me.chkLen5Finger.Properties.Caption = "Länge 5. Finger"
        Me.chkLen5Finger.Size = New System.Drawing.Size(536, 20)
        Me.chkLen5Finger.StyleController = Me.LayoutMain
        Me.chkLen5Finger.TabIndex = 33
        '
        'chkLenDaumen
        '
        Me.chkLenDaumen.AccessibleDescription = "Zeigt das Feld Länge Daumen in der Eingabe-Ansicht."
        Me.chkLenDaumen.AccessibleName = "Länge Daumen"
        Me.chkLenDaumen.Location = New System.Drawing.Point(12, 851)
        Me.chkLenDaumen.Name = "chkLenDaumen"
        Me.chkLenDaumen.Properties.Caption = "Länge Daumen"
        Me.chkLenDaumen.Size = New System.Drawing.Size(536, 20)
        Me.chkLenDaumen.StyleController = Me.LayoutMain
        Me.chkLenDaumen.TabIndex = 34
        '
        'chkMerkmal
        '
        Me.chkMerkmal.AccessibleDescription = "Zeigt das Feld Merkmal in der Eingabe-Ansicht."
        Me.chkMerkmal.AccessibleName = "Merkmal"
        Me.chkMerkmal.Location = New System.Drawing.Point(12, 875)
        Me.chkMerkmal.Name = "chkMerkmal"
        Me.chkMerkmal.Properties.Caption = "Merkmal"
        Me.chkMerkmal.Size = New System.Drawing.Size(536, 20)
        Me.chkMerkmal.StyleController = Me.LayoutMain
        Me.chkMerkmal.TabIndex = 35
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFelder, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpFelder
        '
        Me.grpFelder.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatumsgenauigkeit, Me.itemBestimmer, Me.itemWeitereBeobachter, Me.itemSammlung, Me.itemQuelle, Me.itemHerkunft, Me.itemSynchronisation, Me.itemHerausgabe, Me.itemVerwendung, Me.itemLiteratur, Me.itemSynonymeNummer, Me.itemRegion, Me.itemShapeInfo, Me.itemHoehe, Me.itemBiotop, Me.itemAlter, Me.itemQualitaet, Me.itemAllochthonie, Me.itemSubstrat, Me.itemSubstratzustand, Me.itemTraegerbaum, Me.itemDeckungsgrad, Me.itemEinheit, Me.itemNachweissicherheit, Me.itemAnzahl_maennlich, Me.itemBluehend, Me.itemDetails, Me.itemDurchgang, Me.itemGeprueftAm, Me.itemGeprueftVon, Me.itemGeprueftInfo, Me.itemMasse, Me.itemLenUnterarm, Me.itemLen5Finger, Me.itemLenDaumen, Me.itemMerkmal})
        Me.grpFelder.Location = New System.Drawing.Point(0, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(560, 887)
        Me.grpFelder.Text = "Sichtbarkeit von Eingabefeldern in der Eingabe-Ansicht"
        '
        'itemDatumsgenauigkeit
        '
        Me.itemDatumsgenauigkeit.Control = Me.chkDatumsgenauigkeit
        Me.itemDatumsgenauigkeit.Location = New System.Drawing.Point(0, 0)
        Me.itemDatumsgenauigkeit.Name = "itemDatumsgenauigkeit"
        Me.itemDatumsgenauigkeit.Size = New System.Drawing.Size(540, 24)
        Me.itemDatumsgenauigkeit.TextVisible = False
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.chkBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(0, 24)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.Size = New System.Drawing.Size(540, 24)
        Me.itemBestimmer.TextVisible = False
        '
        'itemWeitereBeobachter
        '
        Me.itemWeitereBeobachter.Control = Me.chkWeitereBeobachter
        Me.itemWeitereBeobachter.Location = New System.Drawing.Point(0, 48)
        Me.itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        Me.itemWeitereBeobachter.Size = New System.Drawing.Size(540, 24)
        Me.itemWeitereBeobachter.TextVisible = False
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.chkSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 72)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(540, 24)
        Me.itemSammlung.TextVisible = False
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.chkQuelle
        Me.itemQuelle.Location = New System.Drawing.Point(0, 96)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.Size = New System.Drawing.Size(540, 24)
        Me.itemQuelle.TextVisible = False
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.chkHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 120)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(540, 24)
        Me.itemHerkunft.TextVisible = False
        '
        'itemSynchronisation
        '
        Me.itemSynchronisation.Control = Me.chkSynchronisation
        Me.itemSynchronisation.Location = New System.Drawing.Point(0, 144)
        Me.itemSynchronisation.Name = "itemSynchronisation"
        Me.itemSynchronisation.Size = New System.Drawing.Size(540, 24)
        Me.itemSynchronisation.TextVisible = False
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.chkHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 168)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.Size = New System.Drawing.Size(540, 24)
        Me.itemHerausgabe.TextVisible = False
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.chkVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(0, 192)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.Size = New System.Drawing.Size(540, 24)
        Me.itemVerwendung.TextVisible = False
        '
        'itemLiteratur
        '
        Me.itemLiteratur.Control = Me.chkLiteratur
        Me.itemLiteratur.Location = New System.Drawing.Point(0, 216)
        Me.itemLiteratur.Name = "itemLiteratur"
        Me.itemLiteratur.Size = New System.Drawing.Size(540, 24)
        Me.itemLiteratur.TextVisible = False
        '
        'itemSynonymeNummer
        '
        Me.itemSynonymeNummer.Control = Me.chkSynonymeNummer
        Me.itemSynonymeNummer.Location = New System.Drawing.Point(0, 240)
        Me.itemSynonymeNummer.Name = "itemSynonymeNummer"
        Me.itemSynonymeNummer.Size = New System.Drawing.Size(540, 24)
        Me.itemSynonymeNummer.TextVisible = False
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.chkRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 264)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.Size = New System.Drawing.Size(540, 24)
        Me.itemRegion.TextVisible = False
        '
        'itemShapeInfo
        '
        Me.itemShapeInfo.Control = Me.chkShapeInfo
        Me.itemShapeInfo.Location = New System.Drawing.Point(0, 288)
        Me.itemShapeInfo.Name = "itemShapeInfo"
        Me.itemShapeInfo.Size = New System.Drawing.Size(540, 24)
        Me.itemShapeInfo.TextVisible = False
        '
        'itemHoehe
        '
        Me.itemHoehe.Control = Me.chkHoehe
        Me.itemHoehe.Location = New System.Drawing.Point(0, 312)
        Me.itemHoehe.Name = "itemHoehe"
        Me.itemHoehe.Size = New System.Drawing.Size(540, 24)
        Me.itemHoehe.TextVisible = False
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.chkBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 336)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.Size = New System.Drawing.Size(540, 24)
        Me.itemBiotop.TextVisible = False
        '
        'itemAlter
        '
        Me.itemAlter.Control = Me.chkAlter
        Me.itemAlter.Location = New System.Drawing.Point(0, 360)
        Me.itemAlter.Name = "itemAlter"
        Me.itemAlter.Size = New System.Drawing.Size(540, 24)
        Me.itemAlter.TextVisible = False
        '
        'itemQualitaet
        '
        Me.itemQualitaet.Control = Me.chkQualitaet
        Me.itemQualitaet.Location = New System.Drawing.Point(0, 384)
        Me.itemQualitaet.Name = "itemQualitaet"
        Me.itemQualitaet.Size = New System.Drawing.Size(540, 24)
        Me.itemQualitaet.TextVisible = False
        '
        'itemAllochthonie
        '
        Me.itemAllochthonie.Control = Me.chkAllochthonie
        Me.itemAllochthonie.Location = New System.Drawing.Point(0, 408)
        Me.itemAllochthonie.Name = "itemAllochthonie"
        Me.itemAllochthonie.Size = New System.Drawing.Size(540, 24)
        Me.itemAllochthonie.TextVisible = False
        '
        'itemSubstrat
        '
        Me.itemSubstrat.Control = Me.chkSubstrat
        Me.itemSubstrat.Location = New System.Drawing.Point(0, 432)
        Me.itemSubstrat.Name = "itemSubstrat"
        Me.itemSubstrat.Size = New System.Drawing.Size(540, 24)
        Me.itemSubstrat.TextVisible = False
        '
        'itemSubstratzustand
        '
        Me.itemSubstratzustand.Control = Me.chkSubstratzustand
        Me.itemSubstratzustand.Location = New System.Drawing.Point(0, 456)
        Me.itemSubstratzustand.Name = "itemSubstratzustand"
        Me.itemSubstratzustand.Size = New System.Drawing.Size(540, 24)
        Me.itemSubstratzustand.TextVisible = False
        '
        'itemTraegerbaum
        '
        Me.itemTraegerbaum.Control = Me.chkTraegerbaum
        Me.itemTraegerbaum.Location = New System.Drawing.Point(0, 480)
        Me.itemTraegerbaum.Name = "itemTraegerbaum"
        Me.itemTraegerbaum.Size = New System.Drawing.Size(540, 24)
        Me.itemTraegerbaum.TextVisible = False
        '
        'itemDeckungsgrad
        '
        Me.itemDeckungsgrad.Control = Me.chkDeckungsgrad
        Me.itemDeckungsgrad.Location = New System.Drawing.Point(0, 504)
        Me.itemDeckungsgrad.Name = "itemDeckungsgrad"
        Me.itemDeckungsgrad.Size = New System.Drawing.Size(540, 24)
        Me.itemDeckungsgrad.TextVisible = False
        '
        'itemEinheit
        '
        Me.itemEinheit.Control = Me.chkEinheit
        Me.itemEinheit.Location = New System.Drawing.Point(0, 528)
        Me.itemEinheit.Name = "itemEinheit"
        Me.itemEinheit.Size = New System.Drawing.Size(540, 24)
        Me.itemEinheit.TextVisible = False
        '
        'itemNachweissicherheit
        '
        Me.itemNachweissicherheit.Control = Me.chkNachweissicherheit
        Me.itemNachweissicherheit.Location = New System.Drawing.Point(0, 552)
        Me.itemNachweissicherheit.Name = "itemNachweissicherheit"
        Me.itemNachweissicherheit.Size = New System.Drawing.Size(540, 24)
        Me.itemNachweissicherheit.TextVisible = False
        '
        'itemAnzahl_maennlich
        '
        Me.itemAnzahl_maennlich.Control = Me.chkAnzahl_maennlich
        Me.itemAnzahl_maennlich.Location = New System.Drawing.Point(0, 576)
        Me.itemAnzahl_maennlich.Name = "itemAnzahl_maennlich"
        Me.itemAnzahl_maennlich.Size = New System.Drawing.Size(540, 24)
        Me.itemAnzahl_maennlich.TextVisible = False
        '
        'itemBluehend
        '
        Me.itemBluehend.Control = Me.chkBluehend
        Me.itemBluehend.Location = New System.Drawing.Point(0, 600)
        Me.itemBluehend.Name = "itemBluehend"
        Me.itemBluehend.Size = New System.Drawing.Size(540, 24)
        Me.itemBluehend.TextVisible = False
        '
        'itemDetails
        '
        Me.itemDetails.Control = Me.chkDetails
        Me.itemDetails.Location = New System.Drawing.Point(0, 624)
        Me.itemDetails.Name = "itemDetails"
        Me.itemDetails.Size = New System.Drawing.Size(540, 24)
        Me.itemDetails.TextVisible = False
        '
        'itemDurchgang
        '
        Me.itemDurchgang.Control = Me.chkDurchgang
        Me.itemDurchgang.Location = New System.Drawing.Point(0, 648)
        Me.itemDurchgang.Name = "itemDurchgang"
        Me.itemDurchgang.Size = New System.Drawing.Size(540, 24)
        Me.itemDurchgang.TextVisible = False
        '
        'itemGeprueftAm
        '
        Me.itemGeprueftAm.Control = Me.chkGeprueftAm
        Me.itemGeprueftAm.Location = New System.Drawing.Point(0, 672)
        Me.itemGeprueftAm.Name = "itemGeprueftAm"
        Me.itemGeprueftAm.Size = New System.Drawing.Size(540, 24)
        Me.itemGeprueftAm.TextVisible = False
        '
        'itemGeprueftVon
        '
        Me.itemGeprueftVon.Control = Me.chkGeprueftVon
        Me.itemGeprueftVon.Location = New System.Drawing.Point(0, 696)
        Me.itemGeprueftVon.Name = "itemGeprueftVon"
        Me.itemGeprueftVon.Size = New System.Drawing.Size(540, 24)
        Me.itemGeprueftVon.TextVisible = False
        '
        'itemGeprueftInfo
        '
        Me.itemGeprueftInfo.Control = Me.chkGeprueftInfo
        Me.itemGeprueftInfo.Location = New System.Drawing.Point(0, 720)
        Me.itemGeprueftInfo.Name = "itemGeprueftInfo"
        Me.itemGeprueftInfo.Size = New System.Drawing.Size(540, 24)
        Me.itemGeprueftInfo.TextVisible = False
        '
        'itemMasse
        '
        Me.itemMasse.Control = Me.chkMasse
        Me.itemMasse.Location = New System.Drawing.Point(0, 744)
        Me.itemMasse.Name = "itemMasse"
        Me.itemMasse.Size = New System.Drawing.Size(540, 24)
        Me.itemMasse.TextVisible = False
        '
        'itemLenUnterarm
        '
        Me.itemLenUnterarm.Control = Me.chkLenUnterarm
        Me.itemLenUnterarm.Location = New System.Drawing.Point(0, 768)
        Me.itemLenUnterarm.Name = "itemLenUnterarm"
        Me.itemLenUnterarm.Size = New System.Drawing.Size(540, 24)
        Me.itemLenUnterarm.TextVisible = False
        '
        'itemLen5Finger
        '
        Me.itemLen5Finger.Control = Me.chkLen5Finger
        Me.itemLen5Finger.Location = New System.Drawing.Point(0, 792)
        Me.itemLen5Finger.Name = "itemLen5Finger"
        Me.itemLen5Finger.Size = New System.Drawing.Size(540, 24)
        Me.itemLen5Finger.TextVisible = False
        '
        'itemLenDaumen
        '
        Me.itemLenDaumen.Control = Me.chkLenDaumen
        Me.itemLenDaumen.Location = New System.Drawing.Point(0, 816)
        Me.itemLenDaumen.Name = "itemLenDaumen"
        Me.itemLenDaumen.Size = New System.Drawing.Size(540, 24)
        Me.itemLenDaumen.TextVisible = False
        '
        'itemMerkmal
        '
        Me.itemMerkmal.Control = Me.chkMerkmal
        Me.itemMerkmal.Location = New System.Drawing.Point(0, 840)
        Me.itemMerkmal.Name = "itemMerkmal"
        Me.itemMerkmal.Size = New System.Drawing.Size(540, 24)
        Me.itemMerkmal.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 887)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlSichtbarkeit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlSichtbarkeit"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkDatumsgenauigkeit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWeitereBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSynchronisation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLiteratur.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSynonymeNummer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShapeInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHoehe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBiotop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAlter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQualitaet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllochthonie.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubstrat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubstratzustand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTraegerbaum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeckungsgrad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNachweissicherheit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnzahl_maennlich.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBluehend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDurchgang.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGeprueftAm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGeprueftVon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGeprueftInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMasse.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLenUnterarm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLen5Finger.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLenDaumen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMerkmal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumsgenauigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynchronisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLiteratur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSynonymeNummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHoehe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAlter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAllochthonie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSubstrat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSubstratzustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTraegerbaum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeckungsgrad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweissicherheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_maennlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBluehend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDurchgang, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeprueftAm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeprueftVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeprueftInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLenUnterarm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLen5Finger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLenDaumen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMerkmal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkDatumsgenauigkeit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWeitereBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSammlung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSynchronisation As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerausgabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLiteratur As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSynonymeNummer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRegion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShapeInfo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHoehe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBiotop As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAlter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQualitaet As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAllochthonie As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubstrat As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubstratzustand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTraegerbaum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDeckungsgrad As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEinheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNachweissicherheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl_maennlich As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBluehend As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDetails As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDurchgang As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGeprueftAm As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGeprueftVon As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGeprueftInfo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMasse As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLenUnterarm As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLen5Finger As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLenDaumen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMerkmal As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumsgenauigkeit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynchronisation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLiteratur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonymeNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHoehe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAllochthonie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubstrat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubstratzustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTraegerbaum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDeckungsgrad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweissicherheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl_maennlich As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBluehend As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDetails As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDurchgang As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeprueftAm As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeprueftVon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeprueftInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMasse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLenUnterarm As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLen5Finger As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLenDaumen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMerkmal As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
