Namespace DevEx
Partial Class Beobachtung_Art
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        PanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtArtExtended = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtNachweistyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAlter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtVerhalten = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtQualitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtReproduktion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtQuartier = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAllochthonie = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtSubstrat = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtSubstratzustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtTraegerbaum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtDeckungsgrad = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtGenauigkeitAnzahl = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Anzahl = New Anzahl()
        txtEinheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtNachweissicherheit = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAnzahlMaennlich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAnzahlWeiblich = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtDetails = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        itemArtExtended = New DevExpress.XtraLayout.LayoutControlItem()
        itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemAlter = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        itemQuartier = New DevExpress.XtraLayout.LayoutControlItem()
        itemAllochthonie = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubstrat = New DevExpress.XtraLayout.LayoutControlItem()
        itemSubstratzustand = New DevExpress.XtraLayout.LayoutControlItem()
        itemTraegerbaum = New DevExpress.XtraLayout.LayoutControlItem()
        itemDeckungsgrad = New DevExpress.XtraLayout.LayoutControlItem()
        itemGenauigkeitAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        itemNachweissicherheit = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahlMaennlich = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnzahlWeiblich = New DevExpress.XtraLayout.LayoutControlItem()
        itemDetails = New DevExpress.XtraLayout.LayoutControlItem()
        PanelScroll.SuspendLayout()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtAllochthonie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArtExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAlter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemQuartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAllochthonie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSubstrat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSubstratzustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTraegerbaum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDeckungsgrad, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGenauigkeitAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemNachweissicherheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlMaennlich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnzahlWeiblich, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtArt)
        LayoutMain.Controls.Add(txtArtExtended)
        LayoutMain.Controls.Add(txtNachweistyp)
        LayoutMain.Controls.Add(txtAlter)
        LayoutMain.Controls.Add(txtVerhalten)
        LayoutMain.Controls.Add(txtQualitaet)
        LayoutMain.Controls.Add(txtReproduktion)
        LayoutMain.Controls.Add(txtQuartier)
        LayoutMain.Controls.Add(txtAllochthonie)
        LayoutMain.Controls.Add(txtSubstrat)
        LayoutMain.Controls.Add(txtSubstratzustand)
        LayoutMain.Controls.Add(txtTraegerbaum)
        LayoutMain.Controls.Add(txtDeckungsgrad)
        LayoutMain.Controls.Add(txtGenauigkeitAnzahl)
        LayoutMain.Controls.Add(Anzahl)
        LayoutMain.Controls.Add(txtEinheit)
        LayoutMain.Controls.Add(txtNachweissicherheit)
        LayoutMain.Controls.Add(txtAnzahlMaennlich)
        LayoutMain.Controls.Add(txtAnzahlWeiblich)
        LayoutMain.Controls.Add(txtDetails)
        LayoutMain.AutoScroll = False
        LayoutMain.AutoSize = True
        LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        LayoutMain.Location = New System.Drawing.Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New System.Drawing.Size(518, 345)
        LayoutMain.TabIndex = 0
        ' 
        ' txtArt
        ' 
        txtArt.AccessibleDescription = "Beobachtete Art"
        txtArt.AccessibleName = "Art"
        txtArt.ButtonToolTip = "Art suchen..."
        txtArt.Name = "txtArt"
        txtArt.TabIndex = 0
        txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtArtExtended
        ' 
        txtArtExtended.AccessibleDescription = "Art des Negativnachweises oder der Dummy-Art"
        txtArtExtended.AccessibleName = "Art (Zusatz)"
        txtArtExtended.Name = "txtArtExtended"
        txtArtExtended.TabIndex = 1
        txtArtExtended.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtNachweistyp
        ' 
        txtNachweistyp.AccessibleDescription = "Art des Nachweises"
        txtNachweistyp.AccessibleName = "Nachweistyp"
        txtNachweistyp.ButtonToolTip = "Nachweistyp suchen..."
        txtNachweistyp.Name = "txtNachweistyp"
        txtNachweistyp.TabIndex = 2
        txtNachweistyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtAlter
        ' 
        txtAlter.AccessibleDescription = "Alter der beobachteten Tiere"
        txtAlter.AccessibleName = "Alter"
        txtAlter.ButtonToolTip = "Alter suchen..."
        txtAlter.Name = "txtAlter"
        txtAlter.TabIndex = 3
        txtAlter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtVerhalten
        ' 
        txtVerhalten.AccessibleDescription = "Beobachtetes Verhalten"
        txtVerhalten.AccessibleName = "Verhalten"
        txtVerhalten.ButtonToolTip = "Verhalten suchen..."
        txtVerhalten.Name = "txtVerhalten"
        txtVerhalten.TabIndex = 4
        txtVerhalten.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtQualitaet
        ' 
        txtQualitaet.AccessibleDescription = "Qualität des Nachweises"
        txtQualitaet.AccessibleName = "Qualität"
        txtQualitaet.ButtonToolTip = "Qualität suchen..."
        txtQualitaet.Name = "txtQualitaet"
        txtQualitaet.TabIndex = 5
        txtQualitaet.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtReproduktion
        ' 
        txtReproduktion.AccessibleDescription = "Reproduktionsnachweis"
        txtReproduktion.AccessibleName = "Reproduktion"
        txtReproduktion.ButtonToolTip = "Reproduktion suchen..."
        txtReproduktion.Name = "txtReproduktion"
        txtReproduktion.TabIndex = 6
        txtReproduktion.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtQuartier
        ' 
        txtQuartier.AccessibleDescription = "Art des Quartiers"
        txtQuartier.AccessibleName = "Quartier"
        txtQuartier.ButtonToolTip = "Quartiertyp suchen..."
        txtQuartier.Name = "txtQuartier"
        txtQuartier.TabIndex = 7
        txtQuartier.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtAllochthonie
        ' 
        txtAllochthonie.AccessibleDescription = "Angesalbtes oder ausgesetztes Vorkommen"
        txtAllochthonie.AccessibleName = "Allochthonie"
        txtAllochthonie.Location = New System.Drawing.Point(0, 0)
        txtAllochthonie.Name = "txtAllochthonie"
        txtAllochthonie.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        txtAllochthonie.Size = New System.Drawing.Size(200, 20)
        txtAllochthonie.TabIndex = 8
        ' 
        ' txtSubstrat
        ' 
        txtSubstrat.AccessibleDescription = "Substrat des Fundes"
        txtSubstrat.AccessibleName = "Substrat"
        txtSubstrat.ButtonToolTip = "Substrat suchen..."
        txtSubstrat.Name = "txtSubstrat"
        txtSubstrat.TabIndex = 9
        txtSubstrat.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtSubstratzustand
        ' 
        txtSubstratzustand.AccessibleDescription = "Zustand des Substrates"
        txtSubstratzustand.AccessibleName = "Substratzustand"
        txtSubstratzustand.ButtonToolTip = "Substratzustand suchen..."
        txtSubstratzustand.Name = "txtSubstratzustand"
        txtSubstratzustand.TabIndex = 10
        txtSubstratzustand.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtTraegerbaum
        ' 
        txtTraegerbaum.AccessibleDescription = "Baumart, auf der der Fund gemacht wurde"
        txtTraegerbaum.AccessibleName = "Trägerbaum"
        txtTraegerbaum.ButtonToolTip = "Trägerbaum suchen..."
        txtTraegerbaum.Name = "txtTraegerbaum"
        txtTraegerbaum.TabIndex = 11
        txtTraegerbaum.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtDeckungsgrad
        ' 
        txtDeckungsgrad.AccessibleDescription = "Deckungsgrad des Vorkommens"
        txtDeckungsgrad.AccessibleName = "Deckungsgrad"
        txtDeckungsgrad.ButtonToolTip = "Deckungsgrad suchen..."
        txtDeckungsgrad.Name = "txtDeckungsgrad"
        txtDeckungsgrad.TabIndex = 12
        txtDeckungsgrad.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtGenauigkeitAnzahl
        ' 
        txtGenauigkeitAnzahl.AccessibleDescription = "Genauigkeit der Anzahlangabe"
        txtGenauigkeitAnzahl.AccessibleName = "Genauigkeit"
        txtGenauigkeitAnzahl.ButtonToolTip = "Genauigkeit suchen..."
        txtGenauigkeitAnzahl.Name = "txtGenauigkeitAnzahl"
        txtGenauigkeitAnzahl.TabIndex = 13
        txtGenauigkeitAnzahl.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' Anzahl
        ' 
        Anzahl.AccessibleDescription = "Anzahl der beobachteten Individuen"
        Anzahl.AccessibleName = "Anzahl"
        Anzahl.Location = New System.Drawing.Point(0, 0)
        Anzahl.Name = "Anzahl"
        Anzahl.Size = New System.Drawing.Size(200, 22)
        Anzahl.TabIndex = 14
        ' 
        ' txtEinheit
        ' 
        txtEinheit.AccessibleDescription = "Einheit der Anzahlangabe"
        txtEinheit.AccessibleName = "Einheit"
        txtEinheit.ButtonToolTip = "Einheit suchen..."
        txtEinheit.Name = "txtEinheit"
        txtEinheit.TabIndex = 15
        txtEinheit.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtNachweissicherheit
        ' 
        txtNachweissicherheit.AccessibleDescription = "Sicherheit des Nachweises"
        txtNachweissicherheit.AccessibleName = "Nachweissicherheit"
        txtNachweissicherheit.ButtonToolTip = "Nachweissicherheit suchen..."
        txtNachweissicherheit.Name = "txtNachweissicherheit"
        txtNachweissicherheit.TabIndex = 16
        txtNachweissicherheit.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDown
        ' 
        ' txtAnzahlMaennlich
        ' 
        txtAnzahlMaennlich.AccessibleDescription = "Anzahl männlicher oder blühender Individuen"
        txtAnzahlMaennlich.AccessibleName = "Anzahl männlich"
        txtAnzahlMaennlich.AllowedChars = "0123456789"
        txtAnzahlMaennlich.IsButtonVisible = False
        txtAnzahlMaennlich.Name = "txtAnzahlMaennlich"
        txtAnzahlMaennlich.TabIndex = 17
        txtAnzahlMaennlich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtAnzahlWeiblich
        ' 
        txtAnzahlWeiblich.AccessibleDescription = "Anzahl weiblicher oder nicht blühender Individuen"
        txtAnzahlWeiblich.AccessibleName = "Anzahl weiblich"
        txtAnzahlWeiblich.AllowedChars = "0123456789"
        txtAnzahlWeiblich.IsButtonVisible = False
        txtAnzahlWeiblich.Name = "txtAnzahlWeiblich"
        txtAnzahlWeiblich.TabIndex = 18
        txtAnzahlWeiblich.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' txtDetails
        ' 
        txtDetails.AccessibleDescription = "Erläuterung zur Anzahlangabe"
        txtDetails.AccessibleName = "Details zur Anzahl"
        txtDetails.IsButtonVisible = False
        txtDetails.MaxLength = 255
        txtDetails.Name = "txtDetails"
        txtDetails.TabIndex = 19
        txtDetails.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemArt, itemArtExtended, itemNachweistyp, itemAlter, itemVerhalten, itemQualitaet, itemReproduktion, itemQuartier, itemAllochthonie, itemSubstrat, itemSubstratzustand, itemTraegerbaum, itemDeckungsgrad, itemGenauigkeitAnzahl, itemAnzahl, itemEinheit, itemNachweissicherheit, itemAnzahlMaennlich, itemAnzahlWeiblich, itemDetails})
        Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Root.Name = "Root"
        Root.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Root.OptionsTableLayoutGroup.ShrinkEmptyAutoSizeDefinition = DevExpress.Utils.DefaultBoolean.True
        Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.Percent,
            .Width = 50.0
        }, New DevExpress.XtraLayout.ColumnDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.Percent,
            .Width = 50.0
        }})
        Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }, New DevExpress.XtraLayout.RowDefinition() With {
            .SizeType = System.Windows.Forms.SizeType.AutoSize
        }})
        Root.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 6, 8)
        Root.Size = New System.Drawing.Size(518, 345)
        Root.Text = "Artspezifische Angaben"
        Root.TextVisible = True
        ' 
        ' itemArt
        ' 
        itemArt.Control = txtArt
        itemArt.Location = New System.Drawing.Point(0, 0)
        itemArt.Name = "itemArt"
        itemArt.OptionsTableLayoutItem.ColumnIndex = 0
        itemArt.OptionsTableLayoutItem.RowIndex = 0
        itemArt.Size = New System.Drawing.Size(259, 24)
        itemArt.Text = "Art"
        ' 
        ' itemArtExtended
        ' 
        itemArtExtended.Control = txtArtExtended
        itemArtExtended.Location = New System.Drawing.Point(259, 0)
        itemArtExtended.Name = "itemArtExtended"
        itemArtExtended.OptionsTableLayoutItem.ColumnIndex = 1
        itemArtExtended.OptionsTableLayoutItem.RowIndex = 0
        itemArtExtended.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemArtExtended.Size = New System.Drawing.Size(259, 24)
        itemArtExtended.Text = "Art (Zusatz)"
        ' 
        ' itemNachweistyp
        ' 
        itemNachweistyp.Control = txtNachweistyp
        itemNachweistyp.Location = New System.Drawing.Point(0, 24)
        itemNachweistyp.Name = "itemNachweistyp"
        itemNachweistyp.OptionsTableLayoutItem.ColumnIndex = 0
        itemNachweistyp.OptionsTableLayoutItem.RowIndex = 1
        itemNachweistyp.Size = New System.Drawing.Size(259, 24)
        itemNachweistyp.Text = "Nachweistyp"
        ' 
        ' itemAlter
        ' 
        itemAlter.Control = txtAlter
        itemAlter.Location = New System.Drawing.Point(259, 24)
        itemAlter.Name = "itemAlter"
        itemAlter.OptionsTableLayoutItem.ColumnIndex = 1
        itemAlter.OptionsTableLayoutItem.RowIndex = 1
        itemAlter.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemAlter.Size = New System.Drawing.Size(259, 24)
        itemAlter.Text = "Alter"
        ' 
        ' itemVerhalten
        ' 
        itemVerhalten.Control = txtVerhalten
        itemVerhalten.Location = New System.Drawing.Point(0, 48)
        itemVerhalten.Name = "itemVerhalten"
        itemVerhalten.OptionsTableLayoutItem.ColumnIndex = 0
        itemVerhalten.OptionsTableLayoutItem.RowIndex = 2
        itemVerhalten.Size = New System.Drawing.Size(259, 24)
        itemVerhalten.Text = "Verhalten"
        ' 
        ' itemQualitaet
        ' 
        itemQualitaet.Control = txtQualitaet
        itemQualitaet.Location = New System.Drawing.Point(259, 48)
        itemQualitaet.Name = "itemQualitaet"
        itemQualitaet.OptionsTableLayoutItem.ColumnIndex = 1
        itemQualitaet.OptionsTableLayoutItem.RowIndex = 2
        itemQualitaet.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemQualitaet.Size = New System.Drawing.Size(259, 24)
        itemQualitaet.Text = "Qualität"
        ' 
        ' itemReproduktion
        ' 
        itemReproduktion.Control = txtReproduktion
        itemReproduktion.Location = New System.Drawing.Point(0, 72)
        itemReproduktion.Name = "itemReproduktion"
        itemReproduktion.OptionsTableLayoutItem.ColumnIndex = 0
        itemReproduktion.OptionsTableLayoutItem.RowIndex = 3
        itemReproduktion.Size = New System.Drawing.Size(259, 24)
        itemReproduktion.Text = "Reproduktion"
        ' 
        ' itemQuartier
        ' 
        itemQuartier.Control = txtQuartier
        itemQuartier.Location = New System.Drawing.Point(259, 72)
        itemQuartier.Name = "itemQuartier"
        itemQuartier.OptionsTableLayoutItem.ColumnIndex = 1
        itemQuartier.OptionsTableLayoutItem.RowIndex = 3
        itemQuartier.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemQuartier.Size = New System.Drawing.Size(259, 24)
        itemQuartier.Text = "Quartier"
        ' 
        ' itemAllochthonie
        ' 
        itemAllochthonie.Control = txtAllochthonie
        itemAllochthonie.Location = New System.Drawing.Point(259, 96)
        itemAllochthonie.Name = "itemAllochthonie"
        itemAllochthonie.OptionsTableLayoutItem.ColumnIndex = 1
        itemAllochthonie.OptionsTableLayoutItem.RowIndex = 4
        itemAllochthonie.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemAllochthonie.Size = New System.Drawing.Size(259, 24)
        itemAllochthonie.Text = "Allochthonie"
        ' 
        ' itemSubstrat
        ' 
        itemSubstrat.Control = txtSubstrat
        itemSubstrat.Location = New System.Drawing.Point(0, 120)
        itemSubstrat.Name = "itemSubstrat"
        itemSubstrat.OptionsTableLayoutItem.ColumnIndex = 0
        itemSubstrat.OptionsTableLayoutItem.RowIndex = 5
        itemSubstrat.Size = New System.Drawing.Size(259, 24)
        itemSubstrat.Text = "Substrat"
        ' 
        ' itemSubstratzustand
        ' 
        itemSubstratzustand.Control = txtSubstratzustand
        itemSubstratzustand.Location = New System.Drawing.Point(259, 120)
        itemSubstratzustand.Name = "itemSubstratzustand"
        itemSubstratzustand.OptionsTableLayoutItem.ColumnIndex = 1
        itemSubstratzustand.OptionsTableLayoutItem.RowIndex = 5
        itemSubstratzustand.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemSubstratzustand.Size = New System.Drawing.Size(259, 24)
        itemSubstratzustand.Text = "Substratzustand"
        ' 
        ' itemTraegerbaum
        ' 
        itemTraegerbaum.Control = txtTraegerbaum
        itemTraegerbaum.Location = New System.Drawing.Point(0, 144)
        itemTraegerbaum.Name = "itemTraegerbaum"
        itemTraegerbaum.OptionsTableLayoutItem.ColumnIndex = 0
        itemTraegerbaum.OptionsTableLayoutItem.RowIndex = 6
        itemTraegerbaum.Size = New System.Drawing.Size(259, 24)
        itemTraegerbaum.Text = "Trägerbaum"
        ' 
        ' itemDeckungsgrad
        ' 
        itemDeckungsgrad.Control = txtDeckungsgrad
        itemDeckungsgrad.Location = New System.Drawing.Point(259, 144)
        itemDeckungsgrad.Name = "itemDeckungsgrad"
        itemDeckungsgrad.OptionsTableLayoutItem.ColumnIndex = 1
        itemDeckungsgrad.OptionsTableLayoutItem.RowIndex = 6
        itemDeckungsgrad.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemDeckungsgrad.Size = New System.Drawing.Size(259, 24)
        itemDeckungsgrad.Text = "Deckungsgrad"
        ' 
        ' itemGenauigkeitAnzahl
        ' 
        itemGenauigkeitAnzahl.Control = txtGenauigkeitAnzahl
        itemGenauigkeitAnzahl.Location = New System.Drawing.Point(0, 168)
        itemGenauigkeitAnzahl.Name = "itemGenauigkeitAnzahl"
        itemGenauigkeitAnzahl.OptionsTableLayoutItem.ColumnIndex = 0
        itemGenauigkeitAnzahl.OptionsTableLayoutItem.RowIndex = 7
        itemGenauigkeitAnzahl.Size = New System.Drawing.Size(259, 24)
        itemGenauigkeitAnzahl.Text = "Genauigkeit"
        ' 
        ' itemAnzahl
        ' 
        itemAnzahl.Control = Anzahl
        itemAnzahl.Location = New System.Drawing.Point(259, 168)
        itemAnzahl.Name = "itemAnzahl"
        itemAnzahl.OptionsTableLayoutItem.ColumnIndex = 1
        itemAnzahl.OptionsTableLayoutItem.RowIndex = 7
        itemAnzahl.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemAnzahl.Size = New System.Drawing.Size(259, 24)
        itemAnzahl.Text = "Anzahl"
        ' 
        ' itemEinheit
        ' 
        itemEinheit.Control = txtEinheit
        itemEinheit.Location = New System.Drawing.Point(0, 192)
        itemEinheit.Name = "itemEinheit"
        itemEinheit.OptionsTableLayoutItem.ColumnIndex = 0
        itemEinheit.OptionsTableLayoutItem.RowIndex = 8
        itemEinheit.Size = New System.Drawing.Size(259, 24)
        itemEinheit.Text = "Einheit"
        ' 
        ' itemNachweissicherheit
        ' 
        itemNachweissicherheit.Control = txtNachweissicherheit
        itemNachweissicherheit.Location = New System.Drawing.Point(259, 192)
        itemNachweissicherheit.Name = "itemNachweissicherheit"
        itemNachweissicherheit.OptionsTableLayoutItem.ColumnIndex = 1
        itemNachweissicherheit.OptionsTableLayoutItem.RowIndex = 8
        itemNachweissicherheit.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemNachweissicherheit.Size = New System.Drawing.Size(259, 24)
        itemNachweissicherheit.Text = "Nachweissicherheit"
        ' 
        ' itemAnzahlMaennlich
        ' 
        itemAnzahlMaennlich.Control = txtAnzahlMaennlich
        itemAnzahlMaennlich.Location = New System.Drawing.Point(0, 216)
        itemAnzahlMaennlich.Name = "itemAnzahlMaennlich"
        itemAnzahlMaennlich.OptionsTableLayoutItem.ColumnIndex = 0
        itemAnzahlMaennlich.OptionsTableLayoutItem.RowIndex = 9
        itemAnzahlMaennlich.Size = New System.Drawing.Size(259, 24)
        itemAnzahlMaennlich.Text = "Anzahl männlich"
        ' 
        ' itemAnzahlWeiblich
        ' 
        itemAnzahlWeiblich.Control = txtAnzahlWeiblich
        itemAnzahlWeiblich.Location = New System.Drawing.Point(259, 216)
        itemAnzahlWeiblich.Name = "itemAnzahlWeiblich"
        itemAnzahlWeiblich.OptionsTableLayoutItem.ColumnIndex = 1
        itemAnzahlWeiblich.OptionsTableLayoutItem.RowIndex = 9
        itemAnzahlWeiblich.Padding = New DevExpress.XtraLayout.Utils.Padding(12, 2, 2, 2)
        itemAnzahlWeiblich.Size = New System.Drawing.Size(259, 24)
        itemAnzahlWeiblich.Text = "Anzahl weiblich"
        ' 
        ' itemDetails
        ' 
        itemDetails.Control = txtDetails
        itemDetails.Location = New System.Drawing.Point(0, 240)
        itemDetails.Name = "itemDetails"
        itemDetails.OptionsTableLayoutItem.ColumnIndex = 0
        itemDetails.OptionsTableLayoutItem.ColumnSpan = 2
        itemDetails.OptionsTableLayoutItem.RowIndex = 10
        itemDetails.Size = New System.Drawing.Size(518, 24)
        itemDetails.Text = "Details zur Anzahl"
        ' 
        ' PanelScroll
        ' 
        PanelScroll.AutoScroll = True
        PanelScroll.Controls.Add(LayoutMain)
        PanelScroll.Dock = System.Windows.Forms.DockStyle.Fill
        PanelScroll.Location = New System.Drawing.Point(0, 0)
        PanelScroll.Name = "PanelScroll"
        PanelScroll.Size = New System.Drawing.Size(518, 345)
        PanelScroll.TabIndex = 1
        PanelScroll.TabStop = False
        ' 
        ' Beobachtung_Art
        ' 
        AutoInhaltshoehe = True
        AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Controls.Add(PanelScroll)
        Name = "Beobachtung_Art"
        Size = New System.Drawing.Size(518, 345)
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(txtAllochthonie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemArtExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAlter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemQuartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAllochthonie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSubstrat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSubstratzustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemTraegerbaum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemDeckungsgrad, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemGenauigkeitAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemNachweissicherheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlMaennlich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnzahlWeiblich, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemDetails, System.ComponentModel.ISupportInitialize).EndInit()
        PanelScroll.ResumeLayout(False)
        ResumeLayout(False)
    End Sub

End Class
End Namespace
