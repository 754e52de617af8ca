Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlPflichtfelder
    Inherits ctlOptionsseite

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkDatum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkJahr = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOrt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKoordinaten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkToleranz = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNachweistyp = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerhalten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQualitaet = New DevExpress.XtraEditors.CheckEdit()
        Me.chkReproduktion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkGenauigkeitAnzahl = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAnzahl = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEinheit = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQualitaet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGenauigkeitAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJahr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKoordinaten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkToleranz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNachweistyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerhalten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQualitaet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGenauigkeitAnzahl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnzahl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGenauigkeitAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkDatum)
        Me.LayoutMain.Controls.Add(Me.chkJahr)
        Me.LayoutMain.Controls.Add(Me.chkBeobachter)
        Me.LayoutMain.Controls.Add(Me.chkBestimmer)
        Me.LayoutMain.Controls.Add(Me.chkQuelle)
        Me.LayoutMain.Controls.Add(Me.chkHerkunft)
        Me.LayoutMain.Controls.Add(Me.chkHerausgabe)
        Me.LayoutMain.Controls.Add(Me.chkVerwendung)
        Me.LayoutMain.Controls.Add(Me.chkOrt)
        Me.LayoutMain.Controls.Add(Me.chkKoordinaten)
        Me.LayoutMain.Controls.Add(Me.chkToleranz)
        Me.LayoutMain.Controls.Add(Me.chkNachweistyp)
        Me.LayoutMain.Controls.Add(Me.chkVerhalten)
        Me.LayoutMain.Controls.Add(Me.chkQualitaet)
        Me.LayoutMain.Controls.Add(Me.chkReproduktion)
        Me.LayoutMain.Controls.Add(Me.chkGenauigkeitAnzahl)
        Me.LayoutMain.Controls.Add(Me.chkAnzahl)
        Me.LayoutMain.Controls.Add(Me.chkEinheit)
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
        Me.chkDatum.AccessibleDescription = "Macht das Feld Datum in der Eingabe zum Pflichtfeld."
        Me.chkDatum.AccessibleName = "Datum"
        Me.chkDatum.Location = New System.Drawing.Point(12, 35)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Properties.Caption = "Datum"
        Me.chkDatum.Size = New System.Drawing.Size(536, 20)
        Me.chkDatum.StyleController = Me.LayoutMain
        Me.chkDatum.TabIndex = 0
        '
        'chkJahr
        '
        Me.chkJahr.AccessibleDescription = "Macht das Feld Monat/Jahr in der Eingabe zum Pflichtfeld."
        Me.chkJahr.AccessibleName = "Monat/Jahr"
        Me.chkJahr.Location = New System.Drawing.Point(12, 59)
        Me.chkJahr.Name = "chkJahr"
        Me.chkJahr.Properties.Caption = "Monat/Jahr"
        Me.chkJahr.Size = New System.Drawing.Size(536, 20)
        Me.chkJahr.StyleController = Me.LayoutMain
        Me.chkJahr.TabIndex = 1
        '
        'chkBeobachter
        '
        Me.chkBeobachter.AccessibleDescription = "Macht das Feld Beobachter in der Eingabe zum Pflichtfeld."
        Me.chkBeobachter.AccessibleName = "Beobachter"
        Me.chkBeobachter.Location = New System.Drawing.Point(12, 83)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Properties.Caption = "Beobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(536, 20)
        Me.chkBeobachter.StyleController = Me.LayoutMain
        Me.chkBeobachter.TabIndex = 2
        '
        'chkBestimmer
        '
        Me.chkBestimmer.AccessibleDescription = "Macht das Feld Bestimmer in der Eingabe zum Pflichtfeld."
        Me.chkBestimmer.AccessibleName = "Bestimmer"
        Me.chkBestimmer.Location = New System.Drawing.Point(12, 107)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Properties.Caption = "Bestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(536, 20)
        Me.chkBestimmer.StyleController = Me.LayoutMain
        Me.chkBestimmer.TabIndex = 3
        '
        'chkQuelle
        '
        Me.chkQuelle.AccessibleDescription = "Macht das Feld Quelle in der Eingabe zum Pflichtfeld."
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
        Me.chkHerkunft.AccessibleDescription = "Macht das Feld Herkunft in der Eingabe zum Pflichtfeld."
        Me.chkHerkunft.AccessibleName = "Herkunft"
        Me.chkHerkunft.Location = New System.Drawing.Point(12, 155)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Properties.Caption = "Herkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(536, 20)
        Me.chkHerkunft.StyleController = Me.LayoutMain
        Me.chkHerkunft.TabIndex = 5
        '
        'chkHerausgabe
        '
        Me.chkHerausgabe.AccessibleDescription = "Macht das Feld Herausgabegenauigkeit in der Eingabe zum Pflichtfeld."
        Me.chkHerausgabe.AccessibleName = "Herausgabegenauigkeit"
        Me.chkHerausgabe.Location = New System.Drawing.Point(12, 179)
        Me.chkHerausgabe.Name = "chkHerausgabe"
        Me.chkHerausgabe.Properties.Caption = "Herausgabegenauigkeit"
        Me.chkHerausgabe.Size = New System.Drawing.Size(536, 20)
        Me.chkHerausgabe.StyleController = Me.LayoutMain
        Me.chkHerausgabe.TabIndex = 6
        '
        'chkVerwendung
        '
        Me.chkVerwendung.AccessibleDescription = "Macht das Feld Verwendung in der Eingabe zum Pflichtfeld."
        Me.chkVerwendung.AccessibleName = "Verwendung"
        Me.chkVerwendung.Location = New System.Drawing.Point(12, 203)
        Me.chkVerwendung.Name = "chkVerwendung"
        Me.chkVerwendung.Properties.Caption = "Verwendung"
        Me.chkVerwendung.Size = New System.Drawing.Size(536, 20)
        Me.chkVerwendung.StyleController = Me.LayoutMain
        Me.chkVerwendung.TabIndex = 7
        '
        'chkOrt
        '
        Me.chkOrt.AccessibleDescription = "Macht das Feld Ortsbezeichnung in der Eingabe zum Pflichtfeld."
        Me.chkOrt.AccessibleName = "Ortsbezeichnung"
        Me.chkOrt.Location = New System.Drawing.Point(12, 227)
        Me.chkOrt.Name = "chkOrt"
        Me.chkOrt.Properties.Caption = "Ortsbezeichnung"
        Me.chkOrt.Size = New System.Drawing.Size(536, 20)
        Me.chkOrt.StyleController = Me.LayoutMain
        Me.chkOrt.TabIndex = 8
        '
        'chkKoordinaten
        '
        Me.chkKoordinaten.AccessibleDescription = "Macht das Feld Koordinaten in der Eingabe zum Pflichtfeld."
        Me.chkKoordinaten.AccessibleName = "Koordinaten"
        Me.chkKoordinaten.Location = New System.Drawing.Point(12, 251)
        Me.chkKoordinaten.Name = "chkKoordinaten"
        Me.chkKoordinaten.Properties.Caption = "Koordinaten"
        Me.chkKoordinaten.Size = New System.Drawing.Size(536, 20)
        Me.chkKoordinaten.StyleController = Me.LayoutMain
        Me.chkKoordinaten.TabIndex = 9
        '
        'chkToleranz
        '
        Me.chkToleranz.AccessibleDescription = "Macht das Feld Toleranz in der Eingabe zum Pflichtfeld."
        Me.chkToleranz.AccessibleName = "Toleranz"
        Me.chkToleranz.Location = New System.Drawing.Point(12, 275)
        Me.chkToleranz.Name = "chkToleranz"
        Me.chkToleranz.Properties.Caption = "Toleranz"
        Me.chkToleranz.Size = New System.Drawing.Size(536, 20)
        Me.chkToleranz.StyleController = Me.LayoutMain
        Me.chkToleranz.TabIndex = 10
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.AccessibleDescription = "Macht das Feld Nachweistyp in der Eingabe zum Pflichtfeld."
        Me.chkNachweistyp.AccessibleName = "Nachweistyp"
        Me.chkNachweistyp.Location = New System.Drawing.Point(12, 299)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Properties.Caption = "Nachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(536, 20)
        Me.chkNachweistyp.StyleController = Me.LayoutMain
        Me.chkNachweistyp.TabIndex = 11
        '
        'chkVerhalten
        '
        Me.chkVerhalten.AccessibleDescription = "Macht das Feld Verhalten in der Eingabe zum Pflichtfeld."
        Me.chkVerhalten.AccessibleName = "Verhalten"
        Me.chkVerhalten.Location = New System.Drawing.Point(12, 323)
        Me.chkVerhalten.Name = "chkVerhalten"
        Me.chkVerhalten.Properties.Caption = "Verhalten"
        Me.chkVerhalten.Size = New System.Drawing.Size(536, 20)
        Me.chkVerhalten.StyleController = Me.LayoutMain
        Me.chkVerhalten.TabIndex = 12
        '
        'chkQualitaet
        '
        Me.chkQualitaet.AccessibleDescription = "Macht das Feld Qualität in der Eingabe zum Pflichtfeld."
        Me.chkQualitaet.AccessibleName = "Qualität"
        Me.chkQualitaet.Location = New System.Drawing.Point(12, 347)
        Me.chkQualitaet.Name = "chkQualitaet"
        Me.chkQualitaet.Properties.Caption = "Qualität"
        Me.chkQualitaet.Size = New System.Drawing.Size(536, 20)
        Me.chkQualitaet.StyleController = Me.LayoutMain
        Me.chkQualitaet.TabIndex = 13
        '
        'chkReproduktion
        '
        Me.chkReproduktion.AccessibleDescription = "Macht das Feld Reproduktion in der Eingabe zum Pflichtfeld."
        Me.chkReproduktion.AccessibleName = "Reproduktion"
        Me.chkReproduktion.Location = New System.Drawing.Point(12, 371)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Properties.Caption = "Reproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(536, 20)
        Me.chkReproduktion.StyleController = Me.LayoutMain
        Me.chkReproduktion.TabIndex = 14
        '
        'chkGenauigkeitAnzahl
        '
        Me.chkGenauigkeitAnzahl.AccessibleDescription = "Macht das Feld Genauigkeit (Anzahl) in der Eingabe zum Pflichtfeld."
        Me.chkGenauigkeitAnzahl.AccessibleName = "Genauigkeit (Anzahl)"
        Me.chkGenauigkeitAnzahl.Location = New System.Drawing.Point(12, 395)
        Me.chkGenauigkeitAnzahl.Name = "chkGenauigkeitAnzahl"
        Me.chkGenauigkeitAnzahl.Properties.Caption = "Genauigkeit (Anzahl)"
        Me.chkGenauigkeitAnzahl.Size = New System.Drawing.Size(536, 20)
        Me.chkGenauigkeitAnzahl.StyleController = Me.LayoutMain
        Me.chkGenauigkeitAnzahl.TabIndex = 15
        '
        'chkAnzahl
        '
        Me.chkAnzahl.AccessibleDescription = "Macht das Feld Anzahl in der Eingabe zum Pflichtfeld."
        Me.chkAnzahl.AccessibleName = "Anzahl"
        Me.chkAnzahl.Location = New System.Drawing.Point(12, 419)
        Me.chkAnzahl.Name = "chkAnzahl"
        Me.chkAnzahl.Properties.Caption = "Anzahl"
        Me.chkAnzahl.Size = New System.Drawing.Size(536, 20)
        Me.chkAnzahl.StyleController = Me.LayoutMain
        Me.chkAnzahl.TabIndex = 16
        '
        'chkEinheit
        '
        Me.chkEinheit.AccessibleDescription = "Macht das Feld Einheit in der Eingabe zum Pflichtfeld."
        Me.chkEinheit.AccessibleName = "Einheit"
        Me.chkEinheit.Location = New System.Drawing.Point(12, 443)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Properties.Caption = "Einheit"
        Me.chkEinheit.Size = New System.Drawing.Size(536, 20)
        Me.chkEinheit.StyleController = Me.LayoutMain
        Me.chkEinheit.TabIndex = 17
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
        Me.grpFelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatum, Me.itemJahr, Me.itemBeobachter, Me.itemBestimmer, Me.itemQuelle, Me.itemHerkunft, Me.itemHerausgabe, Me.itemVerwendung, Me.itemOrt, Me.itemKoordinaten, Me.itemToleranz, Me.itemNachweistyp, Me.itemVerhalten, Me.itemQualitaet, Me.itemReproduktion, Me.itemGenauigkeitAnzahl, Me.itemAnzahl, Me.itemEinheit})
        Me.grpFelder.Location = New System.Drawing.Point(0, 0)
        Me.grpFelder.Name = "grpFelder"
        Me.grpFelder.Size = New System.Drawing.Size(560, 455)
        Me.grpFelder.Text = "Pflichtfelder in der Eingabe"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.chkDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 0)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(540, 24)
        Me.itemDatum.TextVisible = False
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.chkJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 24)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(540, 24)
        Me.itemJahr.TextVisible = False
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.chkBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 48)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(540, 24)
        Me.itemBeobachter.TextVisible = False
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.chkBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(0, 72)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.Size = New System.Drawing.Size(540, 24)
        Me.itemBestimmer.TextVisible = False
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
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.chkHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 144)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.Size = New System.Drawing.Size(540, 24)
        Me.itemHerausgabe.TextVisible = False
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.chkVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(0, 168)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.Size = New System.Drawing.Size(540, 24)
        Me.itemVerwendung.TextVisible = False
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.chkOrt
        Me.itemOrt.Location = New System.Drawing.Point(0, 192)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.Size = New System.Drawing.Size(540, 24)
        Me.itemOrt.TextVisible = False
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.chkKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(0, 216)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.Size = New System.Drawing.Size(540, 24)
        Me.itemKoordinaten.TextVisible = False
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.chkToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 240)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(540, 24)
        Me.itemToleranz.TextVisible = False
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.chkNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 264)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.Size = New System.Drawing.Size(540, 24)
        Me.itemNachweistyp.TextVisible = False
        '
        'itemVerhalten
        '
        Me.itemVerhalten.Control = Me.chkVerhalten
        Me.itemVerhalten.Location = New System.Drawing.Point(0, 288)
        Me.itemVerhalten.Name = "itemVerhalten"
        Me.itemVerhalten.Size = New System.Drawing.Size(540, 24)
        Me.itemVerhalten.TextVisible = False
        '
        'itemQualitaet
        '
        Me.itemQualitaet.Control = Me.chkQualitaet
        Me.itemQualitaet.Location = New System.Drawing.Point(0, 312)
        Me.itemQualitaet.Name = "itemQualitaet"
        Me.itemQualitaet.Size = New System.Drawing.Size(540, 24)
        Me.itemQualitaet.TextVisible = False
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.chkReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 336)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(540, 24)
        Me.itemReproduktion.TextVisible = False
        '
        'itemGenauigkeitAnzahl
        '
        Me.itemGenauigkeitAnzahl.Control = Me.chkGenauigkeitAnzahl
        Me.itemGenauigkeitAnzahl.Location = New System.Drawing.Point(0, 360)
        Me.itemGenauigkeitAnzahl.Name = "itemGenauigkeitAnzahl"
        Me.itemGenauigkeitAnzahl.Size = New System.Drawing.Size(540, 24)
        Me.itemGenauigkeitAnzahl.TextVisible = False
        '
        'itemAnzahl
        '
        Me.itemAnzahl.Control = Me.chkAnzahl
        Me.itemAnzahl.Location = New System.Drawing.Point(0, 384)
        Me.itemAnzahl.Name = "itemAnzahl"
        Me.itemAnzahl.Size = New System.Drawing.Size(540, 24)
        Me.itemAnzahl.TextVisible = False
        '
        'itemEinheit
        '
        Me.itemEinheit.Control = Me.chkEinheit
        Me.itemEinheit.Location = New System.Drawing.Point(0, 408)
        Me.itemEinheit.Name = "itemEinheit"
        Me.itemEinheit.Size = New System.Drawing.Size(540, 24)
        Me.itemEinheit.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 455)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlPflichtfelder
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlPflichtfelder"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJahr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKoordinaten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkToleranz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNachweistyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerhalten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQualitaet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGenauigkeitAnzahl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnzahl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQualitaet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGenauigkeitAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkDatum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkJahr As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerausgabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKoordinaten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkToleranz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNachweistyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerhalten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQualitaet As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkReproduktion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkGenauigkeitAnzahl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEinheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFelder As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQualitaet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGenauigkeitAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
