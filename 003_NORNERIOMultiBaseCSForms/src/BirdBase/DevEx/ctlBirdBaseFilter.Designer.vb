Namespace BirdBase.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlBirdBaseFilter
    Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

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
        Me.ScrollMain = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtZentralenTyp = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtZentrale = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRingserie = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAktenzeichen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtSonderkennzeichenArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSonderkennzeichenInhalt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSonderkennzeichen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtFundtyp = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtFundTypDetail = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBeringer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHerkunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtDatum = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtFundursache = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtFundzustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtErrorCode = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtReferenzort = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtOrtsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtAdministrativeEinheit = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkExpandRingnummern = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSearchAliasRingnummern = New DevExpress.XtraEditors.CheckEdit()
        Me.lblTreffer = New DevExpress.XtraEditors.LabelControl()
        Me.cmdSetFilter2 = New DevExpress.XtraEditors.SimpleButton()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpNummern = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSonderkennzeichen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpStammdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAktion = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemZentralenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingserie = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAktenzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSonderkennzeichenArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSonderkennzeichenInhalt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSonderkennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundtyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundTypDetail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundursache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFundzustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemErrorCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReferenzort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAdministrativeEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExpandRingnummern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSearchAliasRingnummern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTreffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSetFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceAktion = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.ScrollMain.SuspendLayout()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.chkExpandRingnummern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSearchAliasRingnummern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpNummern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStammdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZentralenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingserie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichenArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichenInhalt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundtyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundTypDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundursache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundzustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemErrorCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReferenzort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdministrativeEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExpandRingnummern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSearchAliasRingnummern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSetFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceAktion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ScrollMain
        '
        Me.ScrollMain.Controls.Add(Me.LayoutMain)
        Me.ScrollMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ScrollMain.Location = New System.Drawing.Point(0, 0)
        Me.ScrollMain.Name = "ScrollMain"
        Me.ScrollMain.Size = New System.Drawing.Size(440, 620)
        Me.ScrollMain.TabIndex = 0
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtZentralenTyp)
        Me.LayoutMain.Controls.Add(Me.txtZentrale)
        Me.LayoutMain.Controls.Add(Me.txtRingserie)
        Me.LayoutMain.Controls.Add(Me.txtRingnummer)
        Me.LayoutMain.Controls.Add(Me.txtAktenzeichen)
        Me.LayoutMain.Controls.Add(Me.txtSonderkennzeichenArt)
        Me.LayoutMain.Controls.Add(Me.txtSonderkennzeichenInhalt)
        Me.LayoutMain.Controls.Add(Me.txtSonderkennzeichen)
        Me.LayoutMain.Controls.Add(Me.txtFundtyp)
        Me.LayoutMain.Controls.Add(Me.txtFundTypDetail)
        Me.LayoutMain.Controls.Add(Me.txtBeringer)
        Me.LayoutMain.Controls.Add(Me.txtHerkunft)
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.txtDatum)
        Me.LayoutMain.Controls.Add(Me.txtFundursache)
        Me.LayoutMain.Controls.Add(Me.txtFundzustand)
        Me.LayoutMain.Controls.Add(Me.txtErrorCode)
        Me.LayoutMain.Controls.Add(Me.txtReferenzort)
        Me.LayoutMain.Controls.Add(Me.txtOrtsbezeichnung)
        Me.LayoutMain.Controls.Add(Me.txtAdministrativeEinheit)
        Me.LayoutMain.Controls.Add(Me.chkExpandRingnummern)
        Me.LayoutMain.Controls.Add(Me.chkSearchAliasRingnummern)
        Me.LayoutMain.Controls.Add(Me.lblTreffer)
        Me.LayoutMain.Controls.Add(Me.cmdSetFilter2)
        Me.LayoutMain.AutoSize = True
        Me.LayoutMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(440, 620)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtZentralenTyp
        '
        Me.txtZentralenTyp.AccessibleDescription = "Schraenkt die Auswahl auf Heimat- oder Auslandszentralen ein."
        Me.txtZentralenTyp.AccessibleName = "Zentralentyp"
        Me.txtZentralenTyp.Location = New System.Drawing.Point(160, 30)
        Me.txtZentralenTyp.Name = "txtZentralenTyp"
        Me.txtZentralenTyp.Size = New System.Drawing.Size(260, 22)
        Me.txtZentralenTyp.TabIndex = 0
        Me.txtZentralenTyp.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.ComboBox
        '
        'txtZentrale
        '
        Me.txtZentrale.AccessibleDescription = "Beringungszentrale, deren Ringe gesucht werden."
        Me.txtZentrale.AccessibleName = "Zentrale"
        Me.txtZentrale.Location = New System.Drawing.Point(160, 56)
        Me.txtZentrale.Name = "txtZentrale"
        Me.txtZentrale.Size = New System.Drawing.Size(260, 22)
        Me.txtZentrale.TabIndex = 1
        '
        'txtRingserie
        '
        Me.txtRingserie.AccessibleDescription = "Ringserie, auf die die Suche eingegrenzt wird."
        Me.txtRingserie.AccessibleName = "Ringserie"
        Me.txtRingserie.Location = New System.Drawing.Point(160, 82)
        Me.txtRingserie.Name = "txtRingserie"
        Me.txtRingserie.Size = New System.Drawing.Size(260, 22)
        Me.txtRingserie.TabIndex = 2
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AccessibleDescription = "Ringnummer; der Stern steht fuer beliebige Zeichen."
        Me.txtRingnummer.AccessibleName = "Ringnummer"
        Me.txtRingnummer.Location = New System.Drawing.Point(160, 108)
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.Size = New System.Drawing.Size(260, 22)
        Me.txtRingnummer.TabIndex = 3
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        Me.txtRingnummer.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRingnummer.MaxLength = 20
        '
        'txtAktenzeichen
        '
        Me.txtAktenzeichen.AccessibleDescription = "Aktenzeichen des Vorgangs; der Stern steht fuer beliebige Zeichen."
        Me.txtAktenzeichen.AccessibleName = "Aktenzeichen"
        Me.txtAktenzeichen.Location = New System.Drawing.Point(160, 134)
        Me.txtAktenzeichen.Name = "txtAktenzeichen"
        Me.txtAktenzeichen.Size = New System.Drawing.Size(260, 22)
        Me.txtAktenzeichen.TabIndex = 4
        Me.txtAktenzeichen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        '
        'txtSonderkennzeichenArt
        '
        Me.txtSonderkennzeichenArt.AccessibleDescription = "Art des Sonderkennzeichens am Ring."
        Me.txtSonderkennzeichenArt.AccessibleName = "Art des Sonderkennzeichens"
        Me.txtSonderkennzeichenArt.Location = New System.Drawing.Point(160, 160)
        Me.txtSonderkennzeichenArt.Name = "txtSonderkennzeichenArt"
        Me.txtSonderkennzeichenArt.Size = New System.Drawing.Size(260, 22)
        Me.txtSonderkennzeichenArt.TabIndex = 5
        '
        'txtSonderkennzeichenInhalt
        '
        Me.txtSonderkennzeichenInhalt.AccessibleDescription = "Inhalt des Sonderkennzeichens am Ring."
        Me.txtSonderkennzeichenInhalt.AccessibleName = "Inhalt des Sonderkennzeichens"
        Me.txtSonderkennzeichenInhalt.Location = New System.Drawing.Point(160, 186)
        Me.txtSonderkennzeichenInhalt.Name = "txtSonderkennzeichenInhalt"
        Me.txtSonderkennzeichenInhalt.Size = New System.Drawing.Size(260, 22)
        Me.txtSonderkennzeichenInhalt.TabIndex = 6
        '
        'txtSonderkennzeichen
        '
        Me.txtSonderkennzeichen.AccessibleDescription = "Aufschrift des Sonderkennzeichens; der Stern steht fuer beliebige Zeichen."
        Me.txtSonderkennzeichen.AccessibleName = "Kennzeichnung"
        Me.txtSonderkennzeichen.Location = New System.Drawing.Point(160, 212)
        Me.txtSonderkennzeichen.Name = "txtSonderkennzeichen"
        Me.txtSonderkennzeichen.Size = New System.Drawing.Size(260, 22)
        Me.txtSonderkennzeichen.TabIndex = 7
        Me.txtSonderkennzeichen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        '
        'txtFundtyp
        '
        Me.txtFundtyp.AccessibleDescription = "Schraenkt auf Beringungen oder Wiederfunde ein."
        Me.txtFundtyp.AccessibleName = "Fundtyp grob"
        Me.txtFundtyp.Location = New System.Drawing.Point(160, 238)
        Me.txtFundtyp.Name = "txtFundtyp"
        Me.txtFundtyp.Size = New System.Drawing.Size(260, 22)
        Me.txtFundtyp.TabIndex = 8
        Me.txtFundtyp.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.ComboBox
        '
        'txtFundTypDetail
        '
        Me.txtFundTypDetail.AccessibleDescription = "Genauer Fundtyp der Beobachtung."
        Me.txtFundTypDetail.AccessibleName = "Fundtyp im Einzelnen"
        Me.txtFundTypDetail.Location = New System.Drawing.Point(160, 264)
        Me.txtFundTypDetail.Name = "txtFundTypDetail"
        Me.txtFundTypDetail.Size = New System.Drawing.Size(260, 22)
        Me.txtFundTypDetail.TabIndex = 9
        '
        'txtBeringer
        '
        Me.txtBeringer.AccessibleDescription = "Person, die beringt oder gefunden hat."
        Me.txtBeringer.AccessibleName = "Beringer oder Finder"
        Me.txtBeringer.Location = New System.Drawing.Point(160, 290)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.Size = New System.Drawing.Size(260, 22)
        Me.txtBeringer.TabIndex = 10
        '
        'txtHerkunft
        '
        Me.txtHerkunft.AccessibleDescription = "Programm oder Herkunft der Beobachtung."
        Me.txtHerkunft.AccessibleName = "Programm oder Herkunft"
        Me.txtHerkunft.Location = New System.Drawing.Point(160, 316)
        Me.txtHerkunft.Name = "txtHerkunft"
        Me.txtHerkunft.Size = New System.Drawing.Size(260, 22)
        Me.txtHerkunft.TabIndex = 11
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Vogelart der Beobachtung."
        Me.txtArt.AccessibleName = "Art"
        Me.txtArt.Location = New System.Drawing.Point(160, 342)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.Size = New System.Drawing.Size(260, 22)
        Me.txtArt.TabIndex = 12
        '
        'txtDatum
        '
        Me.txtDatum.AccessibleDescription = "Einzeldatum, Jahreszahl oder Bereich in der Form von-bis."
        Me.txtDatum.AccessibleName = "Datum, Datumsbereich oder Jahr"
        Me.txtDatum.Location = New System.Drawing.Point(160, 368)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(260, 22)
        Me.txtDatum.TabIndex = 13
        Me.txtDatum.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        '
        'txtFundursache
        '
        Me.txtFundursache.AccessibleDescription = "Ursache des Fundes."
        Me.txtFundursache.AccessibleName = "Fundursache"
        Me.txtFundursache.Location = New System.Drawing.Point(160, 394)
        Me.txtFundursache.Name = "txtFundursache"
        Me.txtFundursache.Size = New System.Drawing.Size(260, 22)
        Me.txtFundursache.TabIndex = 14
        '
        'txtFundzustand
        '
        Me.txtFundzustand.AccessibleDescription = "Zustand des Vogels beim Fund."
        Me.txtFundzustand.AccessibleName = "Fundzustand"
        Me.txtFundzustand.Location = New System.Drawing.Point(160, 420)
        Me.txtFundzustand.Name = "txtFundzustand"
        Me.txtFundzustand.Size = New System.Drawing.Size(260, 22)
        Me.txtFundzustand.TabIndex = 15
        '
        'txtErrorCode
        '
        Me.txtErrorCode.AccessibleDescription = "Korrekturtyp aus der Fehlerpruefung."
        Me.txtErrorCode.AccessibleName = "Fehlercode"
        Me.txtErrorCode.Location = New System.Drawing.Point(160, 446)
        Me.txtErrorCode.Name = "txtErrorCode"
        Me.txtErrorCode.Size = New System.Drawing.Size(260, 22)
        Me.txtErrorCode.TabIndex = 16
        '
        'txtReferenzort
        '
        Me.txtReferenzort.AccessibleDescription = "Referenzort der Beobachtung; die Schaltflaeche oeffnet die Ortssuche."
        Me.txtReferenzort.AccessibleName = "Ort"
        Me.txtReferenzort.Location = New System.Drawing.Point(160, 472)
        Me.txtReferenzort.Name = "txtReferenzort"
        Me.txtReferenzort.Size = New System.Drawing.Size(260, 22)
        Me.txtReferenzort.TabIndex = 17
        Me.txtReferenzort.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        Me.txtReferenzort.IsButtonVisible = True
        Me.txtReferenzort.ButtonToolTip = "Ort auswaehlen"
        '
        'txtOrtsbezeichnung
        '
        Me.txtOrtsbezeichnung.AccessibleDescription = "Freitext der Ortsbezeichnung; der Stern steht fuer beliebige Zeichen."
        Me.txtOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.txtOrtsbezeichnung.Location = New System.Drawing.Point(160, 498)
        Me.txtOrtsbezeichnung.Name = "txtOrtsbezeichnung"
        Me.txtOrtsbezeichnung.Size = New System.Drawing.Size(260, 22)
        Me.txtOrtsbezeichnung.TabIndex = 18
        Me.txtOrtsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        '
        'txtAdministrativeEinheit
        '
        Me.txtAdministrativeEinheit.AccessibleDescription = "Administrative Einheit; die Schaltflaeche oeffnet die Regionssuche."
        Me.txtAdministrativeEinheit.AccessibleName = "Raeumliche Einheit"
        Me.txtAdministrativeEinheit.Location = New System.Drawing.Point(160, 524)
        Me.txtAdministrativeEinheit.Name = "txtAdministrativeEinheit"
        Me.txtAdministrativeEinheit.Size = New System.Drawing.Size(260, 22)
        Me.txtAdministrativeEinheit.TabIndex = 19
        Me.txtAdministrativeEinheit.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextBox
        Me.txtAdministrativeEinheit.IsButtonVisible = True
        Me.txtAdministrativeEinheit.ButtonToolTip = "Raeumliche Einheit auswaehlen"
        '
        'chkExpandRingnummern
        '
        Me.chkExpandRingnummern.AccessibleDescription = "Nimmt alle Datensaetze zu den gefundenen Ringnummern mit auf."
        Me.chkExpandRingnummern.AccessibleName = "Suchergebnis erweitern"
        Me.chkExpandRingnummern.Location = New System.Drawing.Point(12, 550)
        Me.chkExpandRingnummern.Name = "chkExpandRingnummern"
        Me.chkExpandRingnummern.Properties.Caption = "Su&chergebnis auf alle gefundenen Ringnummern erweitern"
        Me.chkExpandRingnummern.Size = New System.Drawing.Size(408, 20)
        Me.chkExpandRingnummern.TabIndex = 20
        '
        'chkSearchAliasRingnummern
        '
        Me.chkSearchAliasRingnummern.AccessibleDescription = "Bezieht Um- und Zusatzringnummern in die Suche ein."
        Me.chkSearchAliasRingnummern.AccessibleName = "In Umringnummern suchen"
        Me.chkSearchAliasRingnummern.Location = New System.Drawing.Point(12, 576)
        Me.chkSearchAliasRingnummern.Name = "chkSearchAliasRingnummern"
        Me.chkSearchAliasRingnummern.Properties.Caption = "Auch in Um- und Zusatzringnummern suchen"
        Me.chkSearchAliasRingnummern.Size = New System.Drawing.Size(408, 20)
        Me.chkSearchAliasRingnummern.TabIndex = 21
        '
        'lblTreffer
        '
        Me.lblTreffer.AccessibleDescription = "Zahl der gefundenen Beobachtungen."
        Me.lblTreffer.AccessibleName = "Treffer"
        Me.lblTreffer.Location = New System.Drawing.Point(12, 602)
        Me.lblTreffer.Name = "lblTreffer"
        Me.lblTreffer.Size = New System.Drawing.Size(200, 16)
        Me.lblTreffer.TabIndex = 22
        Me.lblTreffer.Text = ""
        '
        'cmdSetFilter2
        '
        Me.cmdSetFilter2.AccessibleDescription = "Wendet die eingestellten Filter auf die Liste an."
        Me.cmdSetFilter2.AccessibleName = "Filter setzen"
        Me.cmdSetFilter2.Location = New System.Drawing.Point(292, 628)
        Me.cmdSetFilter2.Name = "cmdSetFilter2"
        Me.cmdSetFilter2.Size = New System.Drawing.Size(128, 26)
        Me.cmdSetFilter2.TabIndex = 23
        Me.cmdSetFilter2.Text = "&Filter setzen"
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpNummern, Me.grpSonderkennzeichen, Me.grpStammdaten, Me.grpOptionen, Me.grpAktion})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(440, 620)
        Me.Root.TextVisible = False
        '
        'grpNummern
        '
        Me.grpNummern.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpNummern.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZentralenTyp, Me.itemZentrale, Me.itemRingserie, Me.itemRingnummer, Me.itemAktenzeichen})
        Me.grpNummern.Location = New System.Drawing.Point(0, 0)
        Me.grpNummern.Name = "grpNummern"
        Me.grpNummern.Size = New System.Drawing.Size(440, 160)
        Me.grpNummern.Text = "Nummern"
        '
        'grpSonderkennzeichen
        '
        Me.grpSonderkennzeichen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpSonderkennzeichen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSonderkennzeichenArt, Me.itemSonderkennzeichenInhalt, Me.itemSonderkennzeichen})
        Me.grpSonderkennzeichen.Location = New System.Drawing.Point(0, 160)
        Me.grpSonderkennzeichen.Name = "grpSonderkennzeichen"
        Me.grpSonderkennzeichen.Size = New System.Drawing.Size(440, 108)
        Me.grpSonderkennzeichen.Text = "Sonderkennzeichen"
        '
        'grpStammdaten
        '
        Me.grpStammdaten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpStammdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFundtyp, Me.itemFundTypDetail, Me.itemBeringer, Me.itemHerkunft, Me.itemArt, Me.itemDatum, Me.itemFundursache, Me.itemFundzustand, Me.itemErrorCode, Me.itemReferenzort, Me.itemOrtsbezeichnung, Me.itemAdministrativeEinheit})
        Me.grpStammdaten.Location = New System.Drawing.Point(0, 268)
        Me.grpStammdaten.Name = "grpStammdaten"
        Me.grpStammdaten.Size = New System.Drawing.Size(440, 342)
        Me.grpStammdaten.Text = "Stammdaten"
        '
        'grpOptionen
        '
        Me.grpOptionen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemExpandRingnummern, Me.itemSearchAliasRingnummern})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 610)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(440, 82)
        Me.grpOptionen.Text = "Optionen"
        '
        'grpAktion
        '
        Me.grpAktion.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpAktion.GroupBordersVisible = False
        Me.grpAktion.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTreffer, Me.spaceAktion, Me.itemSetFilter})
        Me.grpAktion.Location = New System.Drawing.Point(0, 692)
        Me.grpAktion.Name = "grpAktion"
        Me.grpAktion.Size = New System.Drawing.Size(440, 36)
        Me.grpAktion.TextVisible = False
        '
        'itemZentralenTyp
        '
        Me.itemZentralenTyp.Control = Me.txtZentralenTyp
        Me.itemZentralenTyp.Location = New System.Drawing.Point(0, 0)
        Me.itemZentralenTyp.Name = "itemZentralenTyp"
        Me.itemZentralenTyp.Size = New System.Drawing.Size(440, 26)
        Me.itemZentralenTyp.Text = "&Zentralentyp"
        '
        'itemZentrale
        '
        Me.itemZentrale.Control = Me.txtZentrale
        Me.itemZentrale.Location = New System.Drawing.Point(0, 26)
        Me.itemZentrale.Name = "itemZentrale"
        Me.itemZentrale.Size = New System.Drawing.Size(440, 26)
        Me.itemZentrale.Text = "Zen&trale"
        '
        'itemRingserie
        '
        Me.itemRingserie.Control = Me.txtRingserie
        Me.itemRingserie.Location = New System.Drawing.Point(0, 52)
        Me.itemRingserie.Name = "itemRingserie"
        Me.itemRingserie.Size = New System.Drawing.Size(440, 26)
        Me.itemRingserie.Text = "&Ringserie"
        '
        'itemRingnummer
        '
        Me.itemRingnummer.Control = Me.txtRingnummer
        Me.itemRingnummer.Location = New System.Drawing.Point(0, 78)
        Me.itemRingnummer.Name = "itemRingnummer"
        Me.itemRingnummer.Size = New System.Drawing.Size(440, 26)
        Me.itemRingnummer.Text = "Ring&nummer"
        '
        'itemAktenzeichen
        '
        Me.itemAktenzeichen.Control = Me.txtAktenzeichen
        Me.itemAktenzeichen.Location = New System.Drawing.Point(0, 104)
        Me.itemAktenzeichen.Name = "itemAktenzeichen"
        Me.itemAktenzeichen.Size = New System.Drawing.Size(440, 26)
        Me.itemAktenzeichen.Text = "&Aktenzeichen"
        '
        'itemSonderkennzeichenArt
        '
        Me.itemSonderkennzeichenArt.Control = Me.txtSonderkennzeichenArt
        Me.itemSonderkennzeichenArt.Location = New System.Drawing.Point(0, 0)
        Me.itemSonderkennzeichenArt.Name = "itemSonderkennzeichenArt"
        Me.itemSonderkennzeichenArt.Size = New System.Drawing.Size(440, 26)
        Me.itemSonderkennzeichenArt.Text = "Art (&Sonderkennz.)"
        '
        'itemSonderkennzeichenInhalt
        '
        Me.itemSonderkennzeichenInhalt.Control = Me.txtSonderkennzeichenInhalt
        Me.itemSonderkennzeichenInhalt.Location = New System.Drawing.Point(0, 26)
        Me.itemSonderkennzeichenInhalt.Name = "itemSonderkennzeichenInhalt"
        Me.itemSonderkennzeichenInhalt.Size = New System.Drawing.Size(440, 26)
        Me.itemSonderkennzeichenInhalt.Text = "&Inhalt (Sonderkennz.)"
        '
        'itemSonderkennzeichen
        '
        Me.itemSonderkennzeichen.Control = Me.txtSonderkennzeichen
        Me.itemSonderkennzeichen.Location = New System.Drawing.Point(0, 52)
        Me.itemSonderkennzeichen.Name = "itemSonderkennzeichen"
        Me.itemSonderkennzeichen.Size = New System.Drawing.Size(440, 26)
        Me.itemSonderkennzeichen.Text = "&Kennzeichnung"
        '
        'itemFundtyp
        '
        Me.itemFundtyp.Control = Me.txtFundtyp
        Me.itemFundtyp.Location = New System.Drawing.Point(0, 0)
        Me.itemFundtyp.Name = "itemFundtyp"
        Me.itemFundtyp.Size = New System.Drawing.Size(440, 26)
        Me.itemFundtyp.Text = "&Fundtyp (Grob)"
        '
        'itemFundTypDetail
        '
        Me.itemFundTypDetail.Control = Me.txtFundTypDetail
        Me.itemFundTypDetail.Location = New System.Drawing.Point(0, 26)
        Me.itemFundTypDetail.Name = "itemFundTypDetail"
        Me.itemFundTypDetail.Size = New System.Drawing.Size(440, 26)
        Me.itemFundTypDetail.Text = "Fundtyp (&Detail)"
        '
        'itemBeringer
        '
        Me.itemBeringer.Control = Me.txtBeringer
        Me.itemBeringer.Location = New System.Drawing.Point(0, 52)
        Me.itemBeringer.Name = "itemBeringer"
        Me.itemBeringer.Size = New System.Drawing.Size(440, 26)
        Me.itemBeringer.Text = "&Beringer / Finder"
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.txtHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 78)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(440, 26)
        Me.itemHerkunft.Text = "&Programm / Herkunft"
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 104)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(440, 26)
        Me.itemArt.Text = "A&rt"
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.txtDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 130)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(440, 26)
        Me.itemDatum.Text = "Datu&m / -bereich / Jahr"
        '
        'itemFundursache
        '
        Me.itemFundursache.Control = Me.txtFundursache
        Me.itemFundursache.Location = New System.Drawing.Point(0, 156)
        Me.itemFundursache.Name = "itemFundursache"
        Me.itemFundursache.Size = New System.Drawing.Size(440, 26)
        Me.itemFundursache.Text = "Fund&ursache"
        '
        'itemFundzustand
        '
        Me.itemFundzustand.Control = Me.txtFundzustand
        Me.itemFundzustand.Location = New System.Drawing.Point(0, 182)
        Me.itemFundzustand.Name = "itemFundzustand"
        Me.itemFundzustand.Size = New System.Drawing.Size(440, 26)
        Me.itemFundzustand.Text = "Fund&zustand"
        '
        'itemErrorCode
        '
        Me.itemErrorCode.Control = Me.txtErrorCode
        Me.itemErrorCode.Location = New System.Drawing.Point(0, 208)
        Me.itemErrorCode.Name = "itemErrorCode"
        Me.itemErrorCode.Size = New System.Drawing.Size(440, 26)
        Me.itemErrorCode.Text = "Fe&hlercode"
        '
        'itemReferenzort
        '
        Me.itemReferenzort.Control = Me.txtReferenzort
        Me.itemReferenzort.Location = New System.Drawing.Point(0, 234)
        Me.itemReferenzort.Name = "itemReferenzort"
        Me.itemReferenzort.Size = New System.Drawing.Size(440, 26)
        Me.itemReferenzort.Text = "&Ort"
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.txtOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 260)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(440, 26)
        Me.itemOrtsbezeichnung.Text = "Ortsbezeichnun&g"
        '
        'itemAdministrativeEinheit
        '
        Me.itemAdministrativeEinheit.Control = Me.txtAdministrativeEinheit
        Me.itemAdministrativeEinheit.Location = New System.Drawing.Point(0, 286)
        Me.itemAdministrativeEinheit.Name = "itemAdministrativeEinheit"
        Me.itemAdministrativeEinheit.Size = New System.Drawing.Size(440, 26)
        Me.itemAdministrativeEinheit.Text = "Räumliche &Einheit"
        '
        'itemExpandRingnummern
        '
        Me.itemExpandRingnummern.Control = Me.chkExpandRingnummern
        Me.itemExpandRingnummern.Location = New System.Drawing.Point(0, 0)
        Me.itemExpandRingnummern.Name = "itemExpandRingnummern"
        Me.itemExpandRingnummern.Size = New System.Drawing.Size(440, 26)
        Me.itemExpandRingnummern.TextVisible = False
        '
        'itemSearchAliasRingnummern
        '
        Me.itemSearchAliasRingnummern.Control = Me.chkSearchAliasRingnummern
        Me.itemSearchAliasRingnummern.Location = New System.Drawing.Point(0, 26)
        Me.itemSearchAliasRingnummern.Name = "itemSearchAliasRingnummern"
        Me.itemSearchAliasRingnummern.Size = New System.Drawing.Size(440, 26)
        Me.itemSearchAliasRingnummern.TextVisible = False
        '
        'itemTreffer
        '
        Me.itemTreffer.Control = Me.lblTreffer
        Me.itemTreffer.Location = New System.Drawing.Point(0, 0)
        Me.itemTreffer.Name = "itemTreffer"
        Me.itemTreffer.Size = New System.Drawing.Size(200, 26)
        Me.itemTreffer.TextVisible = False
        '
        'itemSetFilter
        '
        Me.itemSetFilter.Control = Me.cmdSetFilter2
        Me.itemSetFilter.Location = New System.Drawing.Point(300, 0)
        Me.itemSetFilter.Name = "itemSetFilter"
        Me.itemSetFilter.Size = New System.Drawing.Size(140, 26)
        Me.itemSetFilter.TextVisible = False
        '
        'spaceAktion
        '
        Me.spaceAktion.AllowHotTrack = False
        Me.spaceAktion.Location = New System.Drawing.Point(200, 0)
        Me.spaceAktion.Name = "spaceAktion"
        Me.spaceAktion.Size = New System.Drawing.Size(100, 26)
        '
        'ctlBirdBaseFilter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.ScrollMain)
        Me.Name = "ctlBirdBaseFilter"
        Me.Size = New System.Drawing.Size(440, 620)
        CType(Me.chkExpandRingnummern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSearchAliasRingnummern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceAktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSetFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTreffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSearchAliasRingnummern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExpandRingnummern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdministrativeEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReferenzort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemErrorCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundzustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundursache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundTypDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundtyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichenInhalt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSonderkennzeichenArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktenzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingserie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZentralenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStammdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSonderkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpNummern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScrollMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ScrollMain As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtZentralenTyp As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtZentrale As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRingserie As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtRingnummer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAktenzeichen As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSonderkennzeichenArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSonderkennzeichenInhalt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtSonderkennzeichen As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtFundtyp As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtFundTypDetail As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtBeringer As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtDatum As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtFundursache As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtFundzustand As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtErrorCode As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents txtReferenzort As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtOrtsbezeichnung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtAdministrativeEinheit As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents chkExpandRingnummern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSearchAliasRingnummern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblTreffer As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdSetFilter2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpNummern As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSonderkennzeichen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpStammdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAktion As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZentralenTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingserie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAktenzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSonderkennzeichenArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSonderkennzeichenInhalt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSonderkennzeichen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundtyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundTypDetail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeringer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundursache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFundzustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemErrorCode As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemReferenzort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAdministrativeEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemExpandRingnummern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSearchAliasRingnummern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTreffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSetFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceAktion As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
