Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ctlNewDataPreserveFields
    Inherits ctlOptionsseite

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkDatum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkWeitereBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOrtsinformationen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOrtsbezeichnung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRegion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBiotop = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNachweistyp = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerhalten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkReproduktion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuartiertyp = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubstrat = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSubstratzustand = New DevExpress.XtraEditors.CheckEdit()
        Me.chkTraegerbaum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDeckungsgrad = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAnzahl = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEinheit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBemerkung = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWeitereBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsinformationen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuartiertyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSubstrat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSubstratzustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTraegerbaum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDeckungsgrad = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWeitereBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrtsinformationen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBiotop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNachweistyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerhalten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuartiertyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubstrat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubstratzustand.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTraegerbaum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDeckungsgrad.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnzahl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBemerkung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsinformationen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuartiertyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSubstrat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSubstratzustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTraegerbaum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeckungsgrad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkDatum)
        Me.LayoutMain.Controls.Add(Me.chkBeobachter)
        Me.LayoutMain.Controls.Add(Me.chkBestimmer)
        Me.LayoutMain.Controls.Add(Me.chkWeitereBeobachter)
        Me.LayoutMain.Controls.Add(Me.chkSammlung)
        Me.LayoutMain.Controls.Add(Me.chkQuelle)
        Me.LayoutMain.Controls.Add(Me.chkHerkunft)
        Me.LayoutMain.Controls.Add(Me.chkOrtsinformationen)
        Me.LayoutMain.Controls.Add(Me.chkOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.chkRegion)
        Me.LayoutMain.Controls.Add(Me.chkBiotop)
        Me.LayoutMain.Controls.Add(Me.chkArt)
        Me.LayoutMain.Controls.Add(Me.chkNachweistyp)
        Me.LayoutMain.Controls.Add(Me.chkVerhalten)
        Me.LayoutMain.Controls.Add(Me.chkReproduktion)
        Me.LayoutMain.Controls.Add(Me.chkQuartiertyp)
        Me.LayoutMain.Controls.Add(Me.chkSubstrat)
        Me.LayoutMain.Controls.Add(Me.chkSubstratzustand)
        Me.LayoutMain.Controls.Add(Me.chkTraegerbaum)
        Me.LayoutMain.Controls.Add(Me.chkDeckungsgrad)
        Me.LayoutMain.Controls.Add(Me.chkAnzahl)
        Me.LayoutMain.Controls.Add(Me.chkEinheit)
        Me.LayoutMain.Controls.Add(Me.chkBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkDatum
        '
        Me.chkDatum.AccessibleDescription = "Behält den Wert des Feldes Datum, wenn ein neuer Datensatz angelegt wird."
        Me.chkDatum.AccessibleName = "Datum"
        Me.chkDatum.Location = New System.Drawing.Point(12, 35)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Properties.Caption = "Datum"
        Me.chkDatum.Size = New System.Drawing.Size(536, 20)
        Me.chkDatum.StyleController = Me.LayoutMain
        Me.chkDatum.TabIndex = 0
        '
        'chkBeobachter
        '
        Me.chkBeobachter.AccessibleDescription = "Behält den Wert des Feldes Beobachter, wenn ein neuer Datensatz angelegt wird."
        Me.chkBeobachter.AccessibleName = "Beobachter"
        Me.chkBeobachter.Location = New System.Drawing.Point(12, 59)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Properties.Caption = "Beobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(536, 20)
        Me.chkBeobachter.StyleController = Me.LayoutMain
        Me.chkBeobachter.TabIndex = 1
        '
        'chkBestimmer
        '
        Me.chkBestimmer.AccessibleDescription = "Behält den Wert des Feldes Bestimmer, wenn ein neuer Datensatz angelegt wird."
        Me.chkBestimmer.AccessibleName = "Bestimmer"
        Me.chkBestimmer.Location = New System.Drawing.Point(12, 83)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Properties.Caption = "Bestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(536, 20)
        Me.chkBestimmer.StyleController = Me.LayoutMain
        Me.chkBestimmer.TabIndex = 2
        '
        'chkWeitereBeobachter
        '
        Me.chkWeitereBeobachter.AccessibleDescription = "Behält den Wert des Feldes Weitere Beobachter, wenn ein neuer Datensatz angelegt " &
    "wird."
        Me.chkWeitereBeobachter.AccessibleName = "Weitere Beobachter"
        Me.chkWeitereBeobachter.Location = New System.Drawing.Point(12, 107)
        Me.chkWeitereBeobachter.Name = "chkWeitereBeobachter"
        Me.chkWeitereBeobachter.Properties.Caption = "Weitere Beobachter"
        Me.chkWeitereBeobachter.Size = New System.Drawing.Size(536, 20)
        Me.chkWeitereBeobachter.StyleController = Me.LayoutMain
        Me.chkWeitereBeobachter.TabIndex = 3
        '
        'chkSammlung
        '
        Me.chkSammlung.AccessibleDescription = "Behält den Wert des Feldes Sammlung, wenn ein neuer Datensatz angelegt wird."
        Me.chkSammlung.AccessibleName = "Sammlung"
        Me.chkSammlung.Location = New System.Drawing.Point(12, 131)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Properties.Caption = "Sammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(536, 20)
        Me.chkSammlung.StyleController = Me.LayoutMain
        Me.chkSammlung.TabIndex = 4
        '
        'chkQuelle
        '
        Me.chkQuelle.AccessibleDescription = "Behält den Wert des Feldes Quelle, wenn ein neuer Datensatz angelegt wird."
        Me.chkQuelle.AccessibleName = "Quelle"
        Me.chkQuelle.Location = New System.Drawing.Point(12, 155)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Properties.Caption = "Quelle"
        Me.chkQuelle.Size = New System.Drawing.Size(536, 20)
        Me.chkQuelle.StyleController = Me.LayoutMain
        Me.chkQuelle.TabIndex = 5
        '
        'chkHerkunft
        '
        Me.chkHerkunft.AccessibleDescription = "Behält den Wert des Feldes Herkunft, wenn ein neuer Datensatz angelegt wird."
        Me.chkHerkunft.AccessibleName = "Herkunft"
        Me.chkHerkunft.Location = New System.Drawing.Point(12, 179)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Properties.Caption = "Herkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(536, 20)
        Me.chkHerkunft.StyleController = Me.LayoutMain
        Me.chkHerkunft.TabIndex = 6
        '
        'chkOrtsinformationen
        '
        Me.chkOrtsinformationen.AccessibleDescription = "Behält den Wert des Feldes Ortsinformationen, wenn ein neuer Datensatz angelegt w" &
    "ird."
        Me.chkOrtsinformationen.AccessibleName = "Ortsinformationen"
        Me.chkOrtsinformationen.Location = New System.Drawing.Point(12, 203)
        Me.chkOrtsinformationen.Name = "chkOrtsinformationen"
        Me.chkOrtsinformationen.Properties.Caption = "Ortsinformationen"
        Me.chkOrtsinformationen.Size = New System.Drawing.Size(536, 20)
        Me.chkOrtsinformationen.StyleController = Me.LayoutMain
        Me.chkOrtsinformationen.TabIndex = 7
        '
        'chkOrtsbezeichnung
        '
        Me.chkOrtsbezeichnung.AccessibleDescription = "Behält den Wert des Feldes Ortsbezeichnung, wenn ein neuer Datensatz angelegt wir" &
    "d."
        Me.chkOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.chkOrtsbezeichnung.Location = New System.Drawing.Point(12, 227)
        Me.chkOrtsbezeichnung.Name = "chkOrtsbezeichnung"
        Me.chkOrtsbezeichnung.Properties.Caption = "Ortsbezeichnung"
        Me.chkOrtsbezeichnung.Size = New System.Drawing.Size(536, 20)
        Me.chkOrtsbezeichnung.StyleController = Me.LayoutMain
        Me.chkOrtsbezeichnung.TabIndex = 8
        '
        'chkRegion
        '
        Me.chkRegion.AccessibleDescription = "Behält den Wert des Feldes Region, wenn ein neuer Datensatz angelegt wird."
        Me.chkRegion.AccessibleName = "Region"
        Me.chkRegion.Location = New System.Drawing.Point(12, 251)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Properties.Caption = "Region"
        Me.chkRegion.Size = New System.Drawing.Size(536, 20)
        Me.chkRegion.StyleController = Me.LayoutMain
        Me.chkRegion.TabIndex = 9
        '
        'chkBiotop
        '
        Me.chkBiotop.AccessibleDescription = "Behält den Wert des Feldes Biotop, wenn ein neuer Datensatz angelegt wird."
        Me.chkBiotop.AccessibleName = "Biotop"
        Me.chkBiotop.Location = New System.Drawing.Point(12, 275)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Properties.Caption = "Biotop"
        Me.chkBiotop.Size = New System.Drawing.Size(536, 20)
        Me.chkBiotop.StyleController = Me.LayoutMain
        Me.chkBiotop.TabIndex = 10
        '
        'chkArt
        '
        Me.chkArt.AccessibleDescription = "Behält den Wert des Feldes Art, wenn ein neuer Datensatz angelegt wird."
        Me.chkArt.AccessibleName = "Art"
        Me.chkArt.Location = New System.Drawing.Point(12, 299)
        Me.chkArt.Name = "chkArt"
        Me.chkArt.Properties.Caption = "Art"
        Me.chkArt.Size = New System.Drawing.Size(536, 20)
        Me.chkArt.StyleController = Me.LayoutMain
        Me.chkArt.TabIndex = 11
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.AccessibleDescription = "Behält den Wert des Feldes Nachweistyp, wenn ein neuer Datensatz angelegt wird."
        Me.chkNachweistyp.AccessibleName = "Nachweistyp"
        Me.chkNachweistyp.Location = New System.Drawing.Point(12, 323)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Properties.Caption = "Nachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(536, 20)
        Me.chkNachweistyp.StyleController = Me.LayoutMain
        Me.chkNachweistyp.TabIndex = 12
        '
        'chkVerhalten
        '
        Me.chkVerhalten.AccessibleDescription = "Behält den Wert des Feldes Verhalten, wenn ein neuer Datensatz angelegt wird."
        Me.chkVerhalten.AccessibleName = "Verhalten"
        Me.chkVerhalten.Location = New System.Drawing.Point(12, 347)
        Me.chkVerhalten.Name = "chkVerhalten"
        Me.chkVerhalten.Properties.Caption = "Verhalten"
        Me.chkVerhalten.Size = New System.Drawing.Size(536, 20)
        Me.chkVerhalten.StyleController = Me.LayoutMain
        Me.chkVerhalten.TabIndex = 13
        '
        'chkReproduktion
        '
        Me.chkReproduktion.AccessibleDescription = "Behält den Wert des Feldes Reproduktion, wenn ein neuer Datensatz angelegt wird."
        Me.chkReproduktion.AccessibleName = "Reproduktion"
        Me.chkReproduktion.Location = New System.Drawing.Point(12, 371)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Properties.Caption = "Reproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(536, 20)
        Me.chkReproduktion.StyleController = Me.LayoutMain
        Me.chkReproduktion.TabIndex = 14
        '
        'chkQuartiertyp
        '
        Me.chkQuartiertyp.AccessibleDescription = "Behält den Wert des Feldes Quartiertyp, wenn ein neuer Datensatz angelegt wird."
        Me.chkQuartiertyp.AccessibleName = "Quartiertyp"
        Me.chkQuartiertyp.Location = New System.Drawing.Point(12, 395)
        Me.chkQuartiertyp.Name = "chkQuartiertyp"
        Me.chkQuartiertyp.Properties.Caption = "Quartiertyp"
        Me.chkQuartiertyp.Size = New System.Drawing.Size(536, 20)
        Me.chkQuartiertyp.StyleController = Me.LayoutMain
        Me.chkQuartiertyp.TabIndex = 15
        '
        'chkSubstrat
        '
        Me.chkSubstrat.AccessibleDescription = "Behält den Wert des Feldes Substrat, wenn ein neuer Datensatz angelegt wird."
        Me.chkSubstrat.AccessibleName = "Substrat"
        Me.chkSubstrat.Location = New System.Drawing.Point(12, 419)
        Me.chkSubstrat.Name = "chkSubstrat"
        Me.chkSubstrat.Properties.Caption = "Substrat"
        Me.chkSubstrat.Size = New System.Drawing.Size(536, 20)
        Me.chkSubstrat.StyleController = Me.LayoutMain
        Me.chkSubstrat.TabIndex = 16
        '
        'chkSubstratzustand
        '
        Me.chkSubstratzustand.AccessibleDescription = "Behält den Wert des Feldes Substratzustand, wenn ein neuer Datensatz angelegt wir" &
    "d."
        Me.chkSubstratzustand.AccessibleName = "Substratzustand"
        Me.chkSubstratzustand.Location = New System.Drawing.Point(12, 443)
        Me.chkSubstratzustand.Name = "chkSubstratzustand"
        Me.chkSubstratzustand.Properties.Caption = "Substratzustand"
        Me.chkSubstratzustand.Size = New System.Drawing.Size(536, 20)
        Me.chkSubstratzustand.StyleController = Me.LayoutMain
        Me.chkSubstratzustand.TabIndex = 17
        '
        'chkTraegerbaum
        '
        Me.chkTraegerbaum.AccessibleDescription = "Behält den Wert des Feldes Trägerbaum, wenn ein neuer Datensatz angelegt wird."
        Me.chkTraegerbaum.AccessibleName = "Trägerbaum"
        Me.chkTraegerbaum.Location = New System.Drawing.Point(12, 467)
        Me.chkTraegerbaum.Name = "chkTraegerbaum"
        Me.chkTraegerbaum.Properties.Caption = "Trägerbaum"
        Me.chkTraegerbaum.Size = New System.Drawing.Size(536, 20)
        Me.chkTraegerbaum.StyleController = Me.LayoutMain
        Me.chkTraegerbaum.TabIndex = 18
        '
        'chkDeckungsgrad
        '
        Me.chkDeckungsgrad.AccessibleDescription = "Behält den Wert des Feldes Deckungsgrad, wenn ein neuer Datensatz angelegt wird."
        Me.chkDeckungsgrad.AccessibleName = "Deckungsgrad"
        Me.chkDeckungsgrad.Location = New System.Drawing.Point(12, 491)
        Me.chkDeckungsgrad.Name = "chkDeckungsgrad"
        Me.chkDeckungsgrad.Properties.Caption = "Deckungsgrad"
        Me.chkDeckungsgrad.Size = New System.Drawing.Size(536, 20)
        Me.chkDeckungsgrad.StyleController = Me.LayoutMain
        Me.chkDeckungsgrad.TabIndex = 19
        '
        'chkAnzahl
        '
        Me.chkAnzahl.AccessibleDescription = "Behält den Wert des Feldes Anzahl, wenn ein neuer Datensatz angelegt wird."
        Me.chkAnzahl.AccessibleName = "Anzahl"
        Me.chkAnzahl.Location = New System.Drawing.Point(12, 515)
        Me.chkAnzahl.Name = "chkAnzahl"
        Me.chkAnzahl.Properties.Caption = "Anzahl"
        Me.chkAnzahl.Size = New System.Drawing.Size(536, 20)
        Me.chkAnzahl.StyleController = Me.LayoutMain
        Me.chkAnzahl.TabIndex = 20
        '
        'chkEinheit
        '
        Me.chkEinheit.AccessibleDescription = "Behält den Wert des Feldes Einheit, wenn ein neuer Datensatz angelegt wird."
        Me.chkEinheit.AccessibleName = "Einheit"
        Me.chkEinheit.Location = New System.Drawing.Point(12, 539)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Properties.Caption = "Einheit"
        Me.chkEinheit.Size = New System.Drawing.Size(536, 20)
        Me.chkEinheit.StyleController = Me.LayoutMain
        Me.chkEinheit.TabIndex = 21
        '
        'chkBemerkung
        '
        Me.chkBemerkung.AccessibleDescription = "Behält den Wert des Feldes Bemerkung, wenn ein neuer Datensatz angelegt wird."
        Me.chkBemerkung.AccessibleName = "Bemerkung"
        Me.chkBemerkung.Location = New System.Drawing.Point(12, 563)
        Me.chkBemerkung.Name = "chkBemerkung"
        Me.chkBemerkung.Properties.Caption = "Bemerkung"
        Me.chkBemerkung.Size = New System.Drawing.Size(536, 20)
        Me.chkBemerkung.StyleController = Me.LayoutMain
        Me.chkBemerkung.TabIndex = 22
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
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatum, Me.itemBeobachter, Me.itemBestimmer, Me.itemWeitereBeobachter, Me.itemSammlung, Me.itemQuelle, Me.itemHerkunft, Me.itemOrtsinformationen, Me.itemOrtsbezeichnung, Me.itemRegion, Me.itemBiotop, Me.itemArt, Me.itemNachweistyp, Me.itemVerhalten, Me.itemReproduktion, Me.itemQuartiertyp, Me.itemSubstrat, Me.itemSubstratzustand, Me.itemTraegerbaum, Me.itemDeckungsgrad, Me.itemAnzahl, Me.itemEinheit, Me.itemBemerkung})
        Me.grpFelder.Location = New System.Drawing.Point(0, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(560, 575)
        Me.grpFelder.Text = "Zu erhaltende Felder bei neuen Datensätzen in der Eingabe-Ansicht"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.chkDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 0)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(540, 24)
        Me.itemDatum.TextVisible = False
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.chkBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 24)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(540, 24)
        Me.itemBeobachter.TextVisible = False
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.chkBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(0, 48)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.Size = New System.Drawing.Size(540, 24)
        Me.itemBestimmer.TextVisible = False
        '
        'itemWeitereBeobachter
        '
        Me.itemWeitereBeobachter.Control = Me.chkWeitereBeobachter
        Me.itemWeitereBeobachter.Location = New System.Drawing.Point(0, 72)
        Me.itemWeitereBeobachter.Name = "itemWeitereBeobachter"
        Me.itemWeitereBeobachter.Size = New System.Drawing.Size(540, 24)
        Me.itemWeitereBeobachter.TextVisible = False
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.chkSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 96)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(540, 24)
        Me.itemSammlung.TextVisible = False
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.chkQuelle
        Me.itemQuelle.Location = New System.Drawing.Point(0, 120)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.Size = New System.Drawing.Size(540, 24)
        Me.itemQuelle.TextVisible = False
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.chkHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 144)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(540, 24)
        Me.itemHerkunft.TextVisible = False
        '
        'itemOrtsinformationen
        '
        Me.itemOrtsinformationen.Control = Me.chkOrtsinformationen
        Me.itemOrtsinformationen.Location = New System.Drawing.Point(0, 168)
        Me.itemOrtsinformationen.Name = "itemOrtsinformationen"
        Me.itemOrtsinformationen.Size = New System.Drawing.Size(540, 24)
        Me.itemOrtsinformationen.TextVisible = False
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.chkOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 192)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(540, 24)
        Me.itemOrtsbezeichnung.TextVisible = False
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.chkRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 216)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.Size = New System.Drawing.Size(540, 24)
        Me.itemRegion.TextVisible = False
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.chkBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 240)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.Size = New System.Drawing.Size(540, 24)
        Me.itemBiotop.TextVisible = False
        '
        'itemArt
        '
        Me.itemArt.Control = Me.chkArt
        Me.itemArt.Location = New System.Drawing.Point(0, 264)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(540, 24)
        Me.itemArt.TextVisible = False
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.chkNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 288)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.Size = New System.Drawing.Size(540, 24)
        Me.itemNachweistyp.TextVisible = False
        '
        'itemVerhalten
        '
        Me.itemVerhalten.Control = Me.chkVerhalten
        Me.itemVerhalten.Location = New System.Drawing.Point(0, 312)
        Me.itemVerhalten.Name = "itemVerhalten"
        Me.itemVerhalten.Size = New System.Drawing.Size(540, 24)
        Me.itemVerhalten.TextVisible = False
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.chkReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 336)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(540, 24)
        Me.itemReproduktion.TextVisible = False
        '
        'itemQuartiertyp
        '
        Me.itemQuartiertyp.Control = Me.chkQuartiertyp
        Me.itemQuartiertyp.Location = New System.Drawing.Point(0, 360)
        Me.itemQuartiertyp.Name = "itemQuartiertyp"
        Me.itemQuartiertyp.Size = New System.Drawing.Size(540, 24)
        Me.itemQuartiertyp.TextVisible = False
        '
        'itemSubstrat
        '
        Me.itemSubstrat.Control = Me.chkSubstrat
        Me.itemSubstrat.Location = New System.Drawing.Point(0, 384)
        Me.itemSubstrat.Name = "itemSubstrat"
        Me.itemSubstrat.Size = New System.Drawing.Size(540, 24)
        Me.itemSubstrat.TextVisible = False
        '
        'itemSubstratzustand
        '
        Me.itemSubstratzustand.Control = Me.chkSubstratzustand
        Me.itemSubstratzustand.Location = New System.Drawing.Point(0, 408)
        Me.itemSubstratzustand.Name = "itemSubstratzustand"
        Me.itemSubstratzustand.Size = New System.Drawing.Size(540, 24)
        Me.itemSubstratzustand.TextVisible = False
        '
        'itemTraegerbaum
        '
        Me.itemTraegerbaum.Control = Me.chkTraegerbaum
        Me.itemTraegerbaum.Location = New System.Drawing.Point(0, 432)
        Me.itemTraegerbaum.Name = "itemTraegerbaum"
        Me.itemTraegerbaum.Size = New System.Drawing.Size(540, 24)
        Me.itemTraegerbaum.TextVisible = False
        '
        'itemDeckungsgrad
        '
        Me.itemDeckungsgrad.Control = Me.chkDeckungsgrad
        Me.itemDeckungsgrad.Location = New System.Drawing.Point(0, 456)
        Me.itemDeckungsgrad.Name = "itemDeckungsgrad"
        Me.itemDeckungsgrad.Size = New System.Drawing.Size(540, 24)
        Me.itemDeckungsgrad.TextVisible = False
        '
        'itemAnzahl
        '
        Me.itemAnzahl.Control = Me.chkAnzahl
        Me.itemAnzahl.Location = New System.Drawing.Point(0, 480)
        Me.itemAnzahl.Name = "itemAnzahl"
        Me.itemAnzahl.Size = New System.Drawing.Size(540, 24)
        Me.itemAnzahl.TextVisible = False
        '
        'itemEinheit
        '
        Me.itemEinheit.Control = Me.chkEinheit
        Me.itemEinheit.Location = New System.Drawing.Point(0, 504)
        Me.itemEinheit.Name = "itemEinheit"
        Me.itemEinheit.Size = New System.Drawing.Size(540, 24)
        Me.itemEinheit.TextVisible = False
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.chkBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 528)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(540, 24)
        Me.itemBemerkung.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 575)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlNewDataPreserveFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlNewDataPreserveFields"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWeitereBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrtsinformationen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBiotop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNachweistyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerhalten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuartiertyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubstrat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubstratzustand.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTraegerbaum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDeckungsgrad.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnzahl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBemerkung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWeitereBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsinformationen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuartiertyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSubstrat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSubstratzustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTraegerbaum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeckungsgrad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkDatum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkWeitereBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSammlung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrtsinformationen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrtsbezeichnung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRegion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBiotop As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkArt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNachweistyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerhalten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkReproduktion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuartiertyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubstrat As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSubstratzustand As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkTraegerbaum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDeckungsgrad As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEinheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBemerkung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWeitereBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsinformationen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuartiertyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubstrat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSubstratzustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTraegerbaum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDeckungsgrad As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
