Namespace DevEx
Partial Class frmEditGruppenbeobachtung
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase
	<System.Diagnostics.DebuggerStepThrough>
	Private Sub InitializeComponent()
		Me.components = New ComponentModel.Container()
		Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
		Me.txtBestimmer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtSammlung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtArtExtended = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtNachweistyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtAlter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtVerhalten = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtQualitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtReproduktion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtQuartier = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtNachweissicherheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtSubstrat = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtSubstratzustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtTraegerbaum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtDeckungsgrad = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtAnzahlGenauigkeit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtEinheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Me.txtAnzahlMaennlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtAnzahlWeiblich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtDetails = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.txtAllochthonie = New NORNERIO.Standard.Controls.DevEx.Eingabe()
		Me.Anzahl = New NORNERIO.MultiBaseCS.UserControls.DevEx.Anzahl()
		Me.txtBemerkung = New DevExpress.XtraEditors.MemoEdit()
		Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemArtExtended = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemAlter = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemQuartier = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemNachweissicherheit = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSubstrat = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemSubstratzustand = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemTraegerbaum = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemDeckungsgrad = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemAnzahlGenauigkeit = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemAnzahlMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemAnzahlWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemAllochthonie = New DevExpress.XtraLayout.LayoutControlItem()
		Me.itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
		Me.grpBemerkung = New DevExpress.XtraLayout.LayoutControlGroup()
		Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
		Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
		CType(Me.LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
		Me.LayoutMain.SuspendLayout()
		CType(Me.txtBestimmer, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSammlung, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtArt, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtArtExtended, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtNachweistyp, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtAlter, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtVerhalten, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtQualitaet, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtReproduktion, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtQuartier, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtNachweissicherheit, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSubstrat, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSubstratzustand, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtTraegerbaum, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDeckungsgrad, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtAnzahlGenauigkeit, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtEinheit, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtAnzahlMaennlich, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtAnzahlWeiblich, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtDetails, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtAllochthonie, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtBemerkung.Properties, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Root, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemBestimmer, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSammlung, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemArt, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemArtExtended, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemNachweistyp, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemAlter, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemVerhalten, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemQualitaet, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemReproduktion, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemQuartier, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemNachweissicherheit, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSubstrat, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemSubstratzustand, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemTraegerbaum, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemDeckungsgrad, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemAnzahlGenauigkeit, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemEinheit, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemAnzahlMaennlich, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemAnzahlWeiblich, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemDetails, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemAllochthonie, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemAnzahl, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grpBemerkung, ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'LayoutMain
		'
		Me.LayoutMain.Controls.Add(Me.txtBestimmer)
		Me.LayoutMain.Controls.Add(Me.txtSammlung)
		Me.LayoutMain.Controls.Add(Me.txtArt)
		Me.LayoutMain.Controls.Add(Me.txtArtExtended)
		Me.LayoutMain.Controls.Add(Me.txtNachweistyp)
		Me.LayoutMain.Controls.Add(Me.txtAlter)
		Me.LayoutMain.Controls.Add(Me.txtVerhalten)
		Me.LayoutMain.Controls.Add(Me.txtQualitaet)
		Me.LayoutMain.Controls.Add(Me.txtReproduktion)
		Me.LayoutMain.Controls.Add(Me.txtQuartier)
		Me.LayoutMain.Controls.Add(Me.txtNachweissicherheit)
		Me.LayoutMain.Controls.Add(Me.txtSubstrat)
		Me.LayoutMain.Controls.Add(Me.txtSubstratzustand)
		Me.LayoutMain.Controls.Add(Me.txtTraegerbaum)
		Me.LayoutMain.Controls.Add(Me.txtDeckungsgrad)
		Me.LayoutMain.Controls.Add(Me.txtAnzahlGenauigkeit)
		Me.LayoutMain.Controls.Add(Me.txtEinheit)
		Me.LayoutMain.Controls.Add(Me.txtAnzahlMaennlich)
		Me.LayoutMain.Controls.Add(Me.txtAnzahlWeiblich)
		Me.LayoutMain.Controls.Add(Me.txtDetails)
		Me.LayoutMain.Controls.Add(Me.txtAllochthonie)
		Me.LayoutMain.Controls.Add(Me.Anzahl)
		Me.LayoutMain.Controls.Add(Me.txtBemerkung)
		Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
		Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
		Me.LayoutMain.Name = "LayoutMain"
		Me.LayoutMain.Root = Me.Root
		Me.LayoutMain.Size = New System.Drawing.Size(709, 731)
		Me.LayoutMain.TabIndex = 0
		Me.LayoutMain.Text = "LayoutMain"
		'
		'txtBestimmer
		'
		Me.txtBestimmer.AccessibleDescription = "Wer die Art bestimmt hat."
		Me.txtBestimmer.AccessibleName = "Bestimmer"
		Me.txtBestimmer.Location = New System.Drawing.Point(170, 40)
		Me.txtBestimmer.Name = "txtBestimmer"
		Me.txtBestimmer.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtBestimmer.Size = New System.Drawing.Size(520, 21)
		Me.txtBestimmer.TabIndex = 0
		'
		'txtSammlung
		'
		Me.txtSammlung.AccessibleDescription = "Die Sammlung, aus der der Beleg stammt."
		Me.txtSammlung.AccessibleName = "Sammlung"
		Me.txtSammlung.Location = New System.Drawing.Point(170, 65)
		Me.txtSammlung.Name = "txtSammlung"
		Me.txtSammlung.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtSammlung.Size = New System.Drawing.Size(520, 21)
		Me.txtSammlung.TabIndex = 1
		'
		'txtArt
		'
		Me.txtArt.AccessibleDescription = "Die beobachtete Art."
		Me.txtArt.AccessibleName = "Art"
		Me.txtArt.Location = New System.Drawing.Point(170, 90)
		Me.txtArt.Name = "txtArt"
		Me.txtArt.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtArt.Size = New System.Drawing.Size(520, 21)
		Me.txtArt.TabIndex = 2
		'
		'txtArtExtended
		'
		Me.txtArtExtended.AccessibleDescription = "Die Art in der erweiterten Auswahl."
		Me.txtArtExtended.AccessibleName = "Art (erweitert)"
		Me.txtArtExtended.Location = New System.Drawing.Point(170, 115)
		Me.txtArtExtended.Name = "txtArtExtended"
		Me.txtArtExtended.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtArtExtended.Size = New System.Drawing.Size(520, 21)
		Me.txtArtExtended.TabIndex = 3
		'
		'txtNachweistyp
		'
		Me.txtNachweistyp.AccessibleDescription = "Die Art des Nachweises."
		Me.txtNachweistyp.AccessibleName = "Nachweistyp"
		Me.txtNachweistyp.Location = New System.Drawing.Point(170, 140)
		Me.txtNachweistyp.Name = "txtNachweistyp"
		Me.txtNachweistyp.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtNachweistyp.Size = New System.Drawing.Size(520, 21)
		Me.txtNachweistyp.TabIndex = 4
		'
		'txtAlter
		'
		Me.txtAlter.AccessibleDescription = "Das Alter der Tiere."
		Me.txtAlter.AccessibleName = "Alter"
		Me.txtAlter.Location = New System.Drawing.Point(170, 165)
		Me.txtAlter.Name = "txtAlter"
		Me.txtAlter.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtAlter.Size = New System.Drawing.Size(520, 21)
		Me.txtAlter.TabIndex = 5
		'
		'txtVerhalten
		'
		Me.txtVerhalten.AccessibleDescription = "Das beobachtete Verhalten."
		Me.txtVerhalten.AccessibleName = "Verhalten"
		Me.txtVerhalten.Location = New System.Drawing.Point(170, 190)
		Me.txtVerhalten.Name = "txtVerhalten"
		Me.txtVerhalten.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtVerhalten.Size = New System.Drawing.Size(520, 21)
		Me.txtVerhalten.TabIndex = 6
		'
		'txtQualitaet
		'
		Me.txtQualitaet.AccessibleDescription = "Die Qualität der Angabe."
		Me.txtQualitaet.AccessibleName = "Qualität"
		Me.txtQualitaet.Location = New System.Drawing.Point(170, 215)
		Me.txtQualitaet.Name = "txtQualitaet"
		Me.txtQualitaet.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtQualitaet.Size = New System.Drawing.Size(520, 21)
		Me.txtQualitaet.TabIndex = 7
		'
		'txtReproduktion
		'
		Me.txtReproduktion.AccessibleDescription = "Der Reproduktionsnachweis."
		Me.txtReproduktion.AccessibleName = "Reproduktion"
		Me.txtReproduktion.Location = New System.Drawing.Point(170, 240)
		Me.txtReproduktion.Name = "txtReproduktion"
		Me.txtReproduktion.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtReproduktion.Size = New System.Drawing.Size(520, 21)
		Me.txtReproduktion.TabIndex = 8
		'
		'txtQuartier
		'
		Me.txtQuartier.AccessibleDescription = "Die Art des Quartiers."
		Me.txtQuartier.AccessibleName = "Quartier"
		Me.txtQuartier.Location = New System.Drawing.Point(170, 265)
		Me.txtQuartier.Name = "txtQuartier"
		Me.txtQuartier.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtQuartier.Size = New System.Drawing.Size(520, 21)
		Me.txtQuartier.TabIndex = 9
		'
		'txtNachweissicherheit
		'
		Me.txtNachweissicherheit.AccessibleDescription = "Wie sicher der Nachweis ist."
		Me.txtNachweissicherheit.AccessibleName = "Nachweissicherheit"
		Me.txtNachweissicherheit.Location = New System.Drawing.Point(170, 290)
		Me.txtNachweissicherheit.Name = "txtNachweissicherheit"
		Me.txtNachweissicherheit.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtNachweissicherheit.Size = New System.Drawing.Size(520, 21)
		Me.txtNachweissicherheit.TabIndex = 10
		'
		'txtSubstrat
		'
		Me.txtSubstrat.AccessibleDescription = "Das Substrat des Fundes."
		Me.txtSubstrat.AccessibleName = "Substrat"
		Me.txtSubstrat.Location = New System.Drawing.Point(170, 315)
		Me.txtSubstrat.Name = "txtSubstrat"
		Me.txtSubstrat.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtSubstrat.Size = New System.Drawing.Size(520, 21)
		Me.txtSubstrat.TabIndex = 11
		'
		'txtSubstratzustand
		'
		Me.txtSubstratzustand.AccessibleDescription = "Der Zustand des Substrats."
		Me.txtSubstratzustand.AccessibleName = "Substratzustand"
		Me.txtSubstratzustand.Location = New System.Drawing.Point(170, 340)
		Me.txtSubstratzustand.Name = "txtSubstratzustand"
		Me.txtSubstratzustand.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtSubstratzustand.Size = New System.Drawing.Size(520, 21)
		Me.txtSubstratzustand.TabIndex = 12
		'
		'txtTraegerbaum
		'
		Me.txtTraegerbaum.AccessibleDescription = "Die Baumart, auf der der Fund sitzt."
		Me.txtTraegerbaum.AccessibleName = "Trägerbaum"
		Me.txtTraegerbaum.Location = New System.Drawing.Point(170, 365)
		Me.txtTraegerbaum.Name = "txtTraegerbaum"
		Me.txtTraegerbaum.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtTraegerbaum.Size = New System.Drawing.Size(520, 21)
		Me.txtTraegerbaum.TabIndex = 13
		'
		'txtDeckungsgrad
		'
		Me.txtDeckungsgrad.AccessibleDescription = "Der Deckungsgrad des Bestandes."
		Me.txtDeckungsgrad.AccessibleName = "Deckungsgrad"
		Me.txtDeckungsgrad.Location = New System.Drawing.Point(170, 390)
		Me.txtDeckungsgrad.Name = "txtDeckungsgrad"
		Me.txtDeckungsgrad.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtDeckungsgrad.Size = New System.Drawing.Size(520, 21)
		Me.txtDeckungsgrad.TabIndex = 14
		'
		'txtAnzahlGenauigkeit
		'
		Me.txtAnzahlGenauigkeit.AccessibleDescription = "Wie genau die Anzahl bestimmt ist."
		Me.txtAnzahlGenauigkeit.AccessibleName = "Genauigkeit (Anzahl)"
		Me.txtAnzahlGenauigkeit.Location = New System.Drawing.Point(170, 415)
		Me.txtAnzahlGenauigkeit.Name = "txtAnzahlGenauigkeit"
		Me.txtAnzahlGenauigkeit.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtAnzahlGenauigkeit.Size = New System.Drawing.Size(520, 21)
		Me.txtAnzahlGenauigkeit.TabIndex = 15
		'
		'txtEinheit
		'
		Me.txtEinheit.AccessibleDescription = "Die Einheit, in der die Anzahl angegeben ist."
		Me.txtEinheit.AccessibleName = "Einheit"
		Me.txtEinheit.Location = New System.Drawing.Point(170, 440)
		Me.txtEinheit.Name = "txtEinheit"
		Me.txtEinheit.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtEinheit.Size = New System.Drawing.Size(520, 21)
		Me.txtEinheit.TabIndex = 16
		'
		'txtAnzahlMaennlich
		'
		Me.txtAnzahlMaennlich.AccessibleDescription = "Die Zahl der männlichen Tiere."
		Me.txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
		Me.txtAnzahlMaennlich.Location = New System.Drawing.Point(170, 465)
		Me.txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
		Me.txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
		Me.txtAnzahlMaennlich.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtAnzahlMaennlich.Size = New System.Drawing.Size(520, 21)
		Me.txtAnzahlMaennlich.TabIndex = 17
		'
		'txtAnzahlWeiblich
		'
		Me.txtAnzahlWeiblich.AccessibleDescription = "Die Zahl der weiblichen Tiere."
		Me.txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
		Me.txtAnzahlWeiblich.Location = New System.Drawing.Point(170, 490)
		Me.txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
		Me.txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
		Me.txtAnzahlWeiblich.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtAnzahlWeiblich.Size = New System.Drawing.Size(520, 21)
		Me.txtAnzahlWeiblich.TabIndex = 18
		'
		'txtDetails
		'
		Me.txtDetails.AccessibleDescription = "Erläuterung zur Anzahl."
		Me.txtDetails.AccessibleName = "Details zur Anzahl"
		Me.txtDetails.Location = New System.Drawing.Point(170, 515)
		Me.txtDetails.MaxLength = 255
		Me.txtDetails.Name = "txtDetails"
		Me.txtDetails.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
		Me.txtDetails.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtDetails.Size = New System.Drawing.Size(520, 21)
		Me.txtDetails.TabIndex = 19
		'
		'txtAllochthonie
		'
		Me.txtAllochthonie.AccessibleDescription = "Kennzeichnet einen nicht heimischen Nachweis."
		Me.txtAllochthonie.AccessibleName = "Allochthonie"
		Me.txtAllochthonie.Location = New System.Drawing.Point(170, 265)
		Me.txtAllochthonie.Name = "txtAllochthonie"
		Me.txtAllochthonie.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
		Me.txtAllochthonie.MinimumSize = New System.Drawing.Size(140, 0)
		Me.txtAllochthonie.Size = New System.Drawing.Size(520, 21)
		Me.txtAllochthonie.TabIndex = 20
		'
		'Anzahl
		'
		Me.Anzahl.AccessibleDescription = "Die Zahl der beobachteten Tiere."
		Me.Anzahl.AccessibleName = "Anzahl"
		Me.Anzahl.Location = New System.Drawing.Point(170, 400)
		Me.Anzahl.MinimumSize = New System.Drawing.Size(140, 0)
		Me.Anzahl.Name = "Anzahl"
		Me.Anzahl.Size = New System.Drawing.Size(520, 21)
		Me.Anzahl.TabIndex = 21
		'
		'txtBemerkung
		'
		Me.txtBemerkung.AccessibleDescription = "Freier Text zur Beobachtung."
		Me.txtBemerkung.AccessibleName = "Bemerkungen"
		Me.txtBemerkung.Location = New System.Drawing.Point(14, 600)
		Me.txtBemerkung.Name = "txtBemerkung"
		Me.txtBemerkung.Size = New System.Drawing.Size(681, 95)
		Me.txtBemerkung.TabIndex = 22
		'
		'Root
		'
		Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
		Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
		Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBestimmer, Me.itemSammlung, Me.itemArt, Me.itemArtExtended, Me.itemNachweistyp, Me.itemAlter, Me.itemVerhalten, Me.itemQualitaet, Me.itemReproduktion, Me.itemQuartier, Me.itemAllochthonie, Me.itemNachweissicherheit, Me.itemSubstrat, Me.itemSubstratzustand, Me.itemTraegerbaum, Me.itemDeckungsgrad, Me.itemAnzahlGenauigkeit, Me.itemAnzahl, Me.itemEinheit, Me.itemAnzahlMaennlich, Me.itemAnzahlWeiblich, Me.itemDetails, Me.grpBemerkung})
		Me.Root.Name = "Root"
		Me.Root.Size = New System.Drawing.Size(709, 731)
		Me.Root.Text = "Beobachtung bearbeiten"
		Me.Root.TextVisible = True
		'
		'itemBestimmer
		'
		Me.itemBestimmer.Control = Me.txtBestimmer
		Me.itemBestimmer.Location = New System.Drawing.Point(0, 0)
		Me.itemBestimmer.Name = "itemBestimmer"
		Me.itemBestimmer.Size = New System.Drawing.Size(689, 25)
		Me.itemBestimmer.Text = "&Bestimmer"
		'
		'itemSammlung
		'
		Me.itemSammlung.Control = Me.txtSammlung
		Me.itemSammlung.Location = New System.Drawing.Point(0, 25)
		Me.itemSammlung.Name = "itemSammlung"
		Me.itemSammlung.Size = New System.Drawing.Size(689, 25)
		Me.itemSammlung.Text = "Sa&mmlung"
		'
		'itemArt
		'
		Me.itemArt.Control = Me.txtArt
		Me.itemArt.Location = New System.Drawing.Point(0, 50)
		Me.itemArt.Name = "itemArt"
		Me.itemArt.Size = New System.Drawing.Size(689, 25)
		Me.itemArt.Text = "&Art"
		'
		'itemArtExtended
		'
		Me.itemArtExtended.Control = Me.txtArtExtended
		Me.itemArtExtended.Location = New System.Drawing.Point(0, 75)
		Me.itemArtExtended.Name = "itemArtExtended"
		Me.itemArtExtended.Size = New System.Drawing.Size(689, 25)
		Me.itemArtExtended.Text = "Art (&erweitert)"
		'
		'itemNachweistyp
		'
		Me.itemNachweistyp.Control = Me.txtNachweistyp
		Me.itemNachweistyp.Location = New System.Drawing.Point(0, 100)
		Me.itemNachweistyp.Name = "itemNachweistyp"
		Me.itemNachweistyp.Size = New System.Drawing.Size(689, 25)
		Me.itemNachweistyp.Text = "&Nachweistyp"
		'
		'itemAlter
		'
		Me.itemAlter.Control = Me.txtAlter
		Me.itemAlter.Location = New System.Drawing.Point(0, 125)
		Me.itemAlter.Name = "itemAlter"
		Me.itemAlter.Size = New System.Drawing.Size(689, 25)
		Me.itemAlter.Text = "A&lter"
		'
		'itemVerhalten
		'
		Me.itemVerhalten.Control = Me.txtVerhalten
		Me.itemVerhalten.Location = New System.Drawing.Point(0, 150)
		Me.itemVerhalten.Name = "itemVerhalten"
		Me.itemVerhalten.Size = New System.Drawing.Size(689, 25)
		Me.itemVerhalten.Text = "&Verhalten"
		'
		'itemQualitaet
		'
		Me.itemQualitaet.Control = Me.txtQualitaet
		Me.itemQualitaet.Location = New System.Drawing.Point(0, 175)
		Me.itemQualitaet.Name = "itemQualitaet"
		Me.itemQualitaet.Size = New System.Drawing.Size(689, 25)
		Me.itemQualitaet.Text = "&Qualität"
		'
		'itemReproduktion
		'
		Me.itemReproduktion.Control = Me.txtReproduktion
		Me.itemReproduktion.Location = New System.Drawing.Point(0, 200)
		Me.itemReproduktion.Name = "itemReproduktion"
		Me.itemReproduktion.Size = New System.Drawing.Size(689, 25)
		Me.itemReproduktion.Text = "&Reproduktion"
		'
		'itemQuartier
		'
		Me.itemQuartier.Control = Me.txtQuartier
		Me.itemQuartier.Location = New System.Drawing.Point(0, 225)
		Me.itemQuartier.Name = "itemQuartier"
		Me.itemQuartier.Size = New System.Drawing.Size(689, 25)
		Me.itemQuartier.Text = "Quar&tier"
		'
		'itemAllochthonie
		'
		Me.itemAllochthonie.Control = Me.txtAllochthonie
		Me.itemAllochthonie.Location = New System.Drawing.Point(0, 250)
		Me.itemAllochthonie.Name = "itemAllochthonie"
		Me.itemAllochthonie.Size = New System.Drawing.Size(689, 25)
		Me.itemAllochthonie.Text = "Alloch&thonie"
		'
		'itemNachweissicherheit
		'
		Me.itemNachweissicherheit.Control = Me.txtNachweissicherheit
		Me.itemNachweissicherheit.Location = New System.Drawing.Point(0, 275)
		Me.itemNachweissicherheit.Name = "itemNachweissicherheit"
		Me.itemNachweissicherheit.Size = New System.Drawing.Size(689, 25)
		Me.itemNachweissicherheit.Text = "Nachweis&sicherheit"
		'
		'itemSubstrat
		'
		Me.itemSubstrat.Control = Me.txtSubstrat
		Me.itemSubstrat.Location = New System.Drawing.Point(0, 300)
		Me.itemSubstrat.Name = "itemSubstrat"
		Me.itemSubstrat.Size = New System.Drawing.Size(689, 25)
		Me.itemSubstrat.Text = "S&ubstrat"
		'
		'itemSubstratzustand
		'
		Me.itemSubstratzustand.Control = Me.txtSubstratzustand
		Me.itemSubstratzustand.Location = New System.Drawing.Point(0, 325)
		Me.itemSubstratzustand.Name = "itemSubstratzustand"
		Me.itemSubstratzustand.Size = New System.Drawing.Size(689, 25)
		Me.itemSubstratzustand.Text = "Substrat&zustand"
		'
		'itemTraegerbaum
		'
		Me.itemTraegerbaum.Control = Me.txtTraegerbaum
		Me.itemTraegerbaum.Location = New System.Drawing.Point(0, 350)
		Me.itemTraegerbaum.Name = "itemTraegerbaum"
		Me.itemTraegerbaum.Size = New System.Drawing.Size(689, 25)
		Me.itemTraegerbaum.Text = "Trä&gerbaum"
		'
		'itemDeckungsgrad
		'
		Me.itemDeckungsgrad.Control = Me.txtDeckungsgrad
		Me.itemDeckungsgrad.Location = New System.Drawing.Point(0, 375)
		Me.itemDeckungsgrad.Name = "itemDeckungsgrad"
		Me.itemDeckungsgrad.Size = New System.Drawing.Size(689, 25)
		Me.itemDeckungsgrad.Text = "&Deckungsgrad"
		'
		'itemAnzahlGenauigkeit
		'
		Me.itemAnzahlGenauigkeit.Control = Me.txtAnzahlGenauigkeit
		Me.itemAnzahlGenauigkeit.Location = New System.Drawing.Point(0, 400)
		Me.itemAnzahlGenauigkeit.Name = "itemAnzahlGenauigkeit"
		Me.itemAnzahlGenauigkeit.Size = New System.Drawing.Size(689, 25)
		Me.itemAnzahlGenauigkeit.Text = "Genauig&keit (Anzahl)"
		'
		'itemAnzahl
		'
		Me.itemAnzahl.Control = Me.Anzahl
		Me.itemAnzahl.Location = New System.Drawing.Point(0, 425)
		Me.itemAnzahl.Name = "itemAnzahl"
		Me.itemAnzahl.Size = New System.Drawing.Size(689, 25)
		Me.itemAnzahl.Text = "An&zahl"
		'
		'itemEinheit
		'
		Me.itemEinheit.Control = Me.txtEinheit
		Me.itemEinheit.Location = New System.Drawing.Point(0, 450)
		Me.itemEinheit.Name = "itemEinheit"
		Me.itemEinheit.Size = New System.Drawing.Size(689, 25)
		Me.itemEinheit.Text = "&Einheit"
		'
		'itemAnzahlMaennlich
		'
		Me.itemAnzahlMaennlich.Control = Me.txtAnzahlMaennlich
		Me.itemAnzahlMaennlich.Location = New System.Drawing.Point(0, 475)
		Me.itemAnzahlMaennlich.Name = "itemAnzahlMaennlich"
		Me.itemAnzahlMaennlich.Size = New System.Drawing.Size(689, 25)
		Me.itemAnzahlMaennlich.Text = "Anzahl &männlich"
		'
		'itemAnzahlWeiblich
		'
		Me.itemAnzahlWeiblich.Control = Me.txtAnzahlWeiblich
		Me.itemAnzahlWeiblich.Location = New System.Drawing.Point(0, 500)
		Me.itemAnzahlWeiblich.Name = "itemAnzahlWeiblich"
		Me.itemAnzahlWeiblich.Size = New System.Drawing.Size(689, 25)
		Me.itemAnzahlWeiblich.Text = "Anzahl &weiblich"
		'
		'itemDetails
		'
		Me.itemDetails.Control = Me.txtDetails
		Me.itemDetails.Location = New System.Drawing.Point(0, 525)
		Me.itemDetails.Name = "itemDetails"
		Me.itemDetails.Size = New System.Drawing.Size(689, 25)
		Me.itemDetails.Text = "Details zur An&zahl"
		'
		'grpBemerkung
		'
		Me.grpBemerkung.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Me.grpBemerkung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBemerkung})
		Me.grpBemerkung.Location = New System.Drawing.Point(0, 550)
		Me.grpBemerkung.Name = "grpBemerkung"
		Me.grpBemerkung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
		Me.grpBemerkung.Size = New System.Drawing.Size(689, 160)
		Me.grpBemerkung.Text = "Bemerkungen"
		'
		'itemBemerkung
		'
		Me.itemBemerkung.Control = Me.txtBemerkung
		Me.itemBemerkung.Location = New System.Drawing.Point(0, 0)
		Me.itemBemerkung.Name = "itemBemerkung"
		Me.itemBemerkung.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
		Me.itemBemerkung.Size = New System.Drawing.Size(687, 130)
		Me.itemBemerkung.TextVisible = False
		Me.itemBemerkung.MinSize = New System.Drawing.Size(0, 80)
		Me.itemBemerkung.MaxSize = System.Drawing.Size.Empty
		Me.itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		'
		'FormFooter
		'
		Me.FormFooter.AccessibleDescription = "Schaltflächen zum Speichern oder Verwerfen der Beobachtung."
		Me.FormFooter.AccessibleName = "Fußleiste"
		Me.FormFooter.ApplyButtonEnabled = True
		Me.FormFooter.ApplyButtonText = "&Übernehmen"
		Me.FormFooter.ApplyButtonVisible = False
		Me.FormFooter.CancelButtonEnabled = True
		Me.FormFooter.CancelButtonText = "&Abbrechen"
		Me.FormFooter.CancelButtonVisible = True
		Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.FormFooter.HelpButtonEnabled = True
		Me.FormFooter.HelpButtonText = "&Hilfe"
		Me.FormFooter.HelpButtonVisible = False
		Me.FormFooter.LabelText = ""
		Me.FormFooter.LabelVisible = False
		Me.FormFooter.Location = New System.Drawing.Point(0, 731)
		Me.FormFooter.Name = "FormFooter"
		Me.FormFooter.OKButtonEnabled = True
		Me.FormFooter.OKButtonText = "&OK"
		Me.FormFooter.OKButtonVisible = True
		Me.FormFooter.ProgressMaximum = 100
		Me.FormFooter.ProgressMinimum = 0
		Me.FormFooter.ProgressStep = 10
		Me.FormFooter.ProgressValue = 0
		Me.FormFooter.ProgressVisible = False
		Me.FormFooter.Size = New System.Drawing.Size(709, 38)
		Me.FormFooter.TabIndex = 23
		'
		'frmEditGruppenbeobachtung
		'
		Me.AccessibleDescription = "Dialog zum Bearbeiten einer Gruppenbeobachtung."
		Me.AccessibleName = "Gruppenbeobachtung"
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(709, 769)
		Me.Controls.Add(Me.LayoutMain)
		Me.Controls.Add(Me.FormFooter)
		Me.IconOptions.ShowIcon = False
		Me.MinimizeBox = False
		Me.Name = cErrorModul
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Gruppenbeobachtung"
		CType(Me.itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.grpBemerkung, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemAnzahl, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemAllochthonie, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemDetails, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemAnzahlWeiblich, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemAnzahlMaennlich, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemEinheit, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemAnzahlGenauigkeit, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemDeckungsgrad, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemTraegerbaum, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSubstratzustand, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSubstrat, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemNachweissicherheit, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemQuartier, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemReproduktion, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemQualitaet, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemVerhalten, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemAlter, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemNachweistyp, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemArtExtended, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemArt, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemSammlung, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.itemBestimmer, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Root, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtBemerkung.Properties, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtAllochthonie, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDetails, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtAnzahlWeiblich, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtAnzahlMaennlich, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtEinheit, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtAnzahlGenauigkeit, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtDeckungsgrad, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtTraegerbaum, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSubstratzustand, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSubstrat, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtNachweissicherheit, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtQuartier, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtReproduktion, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtQualitaet, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtVerhalten, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtAlter, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtNachweistyp, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtArtExtended, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtArt, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSammlung, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtBestimmer, ComponentModel.ISupportInitialize).EndInit()
		CType(Me.LayoutMain, ComponentModel.ISupportInitialize).EndInit()
		Me.LayoutMain.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
End Namespace
