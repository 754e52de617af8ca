Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditHerkunft
	Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
		LayoutMain = New DevExpress.XtraLayout.LayoutControl()
		txtGUIDHerkunft = New NORNERIO.Standard.Controls.DevEx.EingabeText()
		chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
		txtHerkunft = New NORNERIO.Standard.Controls.DevEx.EingabeText()
		txtKuerzel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
		txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
		txtSynchronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		txtKontakt = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
		txtErfassungstyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		txtUntersuchungsgebiet = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
		cmdDeleteUntersuchungsgebiet = New DevExpress.XtraEditors.SimpleButton()
		txtArten = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
		txtArtenspektrum = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		txtErfassungsmethodik = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		txtErfassungszeitraum = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
		txtAnzahl = New NORNERIO.Standard.Controls.DevEx.EingabeText()
		txtOnlineAuskunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
		Root = New DevExpress.XtraLayout.LayoutControlGroup()
		spaceMitte = New DevExpress.XtraLayout.EmptySpaceItem()
		grpLinks = New DevExpress.XtraLayout.LayoutControlGroup()
		itemGUIDHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
		itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
		itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
		itemKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
		itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
		itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
		grpRechts = New DevExpress.XtraLayout.LayoutControlGroup()
		itemKontakt = New DevExpress.XtraLayout.LayoutControlItem()
		itemErfassungstyp = New DevExpress.XtraLayout.LayoutControlItem()
		itemUntersuchungsgebiet = New DevExpress.XtraLayout.LayoutControlItem()
		itemDeleteUntersuchungsgebiet = New DevExpress.XtraLayout.LayoutControlItem()
		itemArten = New DevExpress.XtraLayout.LayoutControlItem()
		itemArtenspektrum = New DevExpress.XtraLayout.LayoutControlItem()
		itemErfassungsmethodik = New DevExpress.XtraLayout.LayoutControlItem()
		itemErfassungszeitraum = New DevExpress.XtraLayout.LayoutControlItem()
		itemAnzahl = New DevExpress.XtraLayout.LayoutControlItem()
		itemOnlineAuskunft = New DevExpress.XtraLayout.LayoutControlItem()
		FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
		CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
		LayoutMain.SuspendLayout()
		CType(txtGUIDHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(chkIsVisible.Properties, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtKuerzel, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtSynchronisation, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtKontakt, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtErfassungstyp, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtUntersuchungsgebiet, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtArten, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtArtenspektrum, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtErfassungsmethodik, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtErfassungszeitraum, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtAnzahl, ComponentModel.ISupportInitialize).BeginInit()
		CType(txtOnlineAuskunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(Root, ComponentModel.ISupportInitialize).BeginInit()
		CType(spaceMitte, ComponentModel.ISupportInitialize).BeginInit()
		CType(grpLinks, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemGUIDHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemIsVisible, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemHerkunft, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemKuerzel, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemSynchronisation, ComponentModel.ISupportInitialize).BeginInit()
		CType(grpRechts, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemKontakt, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemErfassungstyp, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemUntersuchungsgebiet, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemDeleteUntersuchungsgebiet, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemArten, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemArtenspektrum, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemErfassungsmethodik, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemErfassungszeitraum, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemAnzahl, ComponentModel.ISupportInitialize).BeginInit()
		CType(itemOnlineAuskunft, ComponentModel.ISupportInitialize).BeginInit()
		SuspendLayout()
		' 
		' LayoutMain
		' 
		LayoutMain.Controls.Add(txtGUIDHerkunft)
		LayoutMain.Controls.Add(chkIsVisible)
		LayoutMain.Controls.Add(txtHerkunft)
		LayoutMain.Controls.Add(txtKuerzel)
		LayoutMain.Controls.Add(txtBemerkung)
		LayoutMain.Controls.Add(txtSynchronisation)
		LayoutMain.Controls.Add(txtKontakt)
		LayoutMain.Controls.Add(txtErfassungstyp)
		LayoutMain.Controls.Add(txtUntersuchungsgebiet)
		LayoutMain.Controls.Add(cmdDeleteUntersuchungsgebiet)
		LayoutMain.Controls.Add(txtArten)
		LayoutMain.Controls.Add(txtArtenspektrum)
		LayoutMain.Controls.Add(txtErfassungsmethodik)
		LayoutMain.Controls.Add(txtErfassungszeitraum)
		LayoutMain.Controls.Add(txtAnzahl)
		LayoutMain.Controls.Add(txtOnlineAuskunft)
		LayoutMain.Dock = DockStyle.Fill
		LayoutMain.Location = New Point(0, 0)
		LayoutMain.Name = "LayoutMain"
		LayoutMain.Root = Root
		LayoutMain.Size = New Size(931, 412)
		LayoutMain.TabIndex = 0
		LayoutMain.Text = "LayoutMain"
		' 
		' txtGUIDHerkunft
		' 
		txtGUIDHerkunft.AccessibleDescription = "Kennung der Herkunft. Sie wird vergeben und kann nicht geändert werden."
		txtGUIDHerkunft.AccessibleName = "GUID-Herkunft"
		txtGUIDHerkunft.IsReadOnly = True
		txtGUIDHerkunft.Location = New Point(152, 40)
		txtGUIDHerkunft.MaxLength = 32767
		txtGUIDHerkunft.Name = "txtGUIDHerkunft"
		txtGUIDHerkunft.Size = New Size(220, 21)
		txtGUIDHerkunft.TabIndex = 0
		' 
		' chkIsVisible
		' 
		chkIsVisible.AccessibleDescription = "Steuert, ob die Herkunft in Auswahllisten erscheint."
		chkIsVisible.AccessibleName = "Sichtbar"
		chkIsVisible.Location = New Point(376, 40)
		chkIsVisible.Name = "chkIsVisible"
		chkIsVisible.Properties.Caption = "S&ichtbar"
		chkIsVisible.Size = New Size(86, 20)
		chkIsVisible.TabIndex = 1
		' 
		' txtHerkunft
		' 
		txtHerkunft.AccessibleDescription = "Bezeichnung des Datenpakets."
		txtHerkunft.AccessibleName = "Herkunft (Datenpaket)"
		txtHerkunft.Location = New Point(152, 65)
		txtHerkunft.MaxLength = 255
		txtHerkunft.Name = "txtHerkunft"
		txtHerkunft.Size = New Size(310, 21)
		txtHerkunft.TabIndex = 2
		' 
		' txtKuerzel
		' 
		txtKuerzel.AccessibleDescription = "Kurzform der Bezeichnung, höchstens zehn Zeichen."
		txtKuerzel.AccessibleName = "Kürzel"
		txtKuerzel.Location = New Point(152, 90)
		txtKuerzel.MaxLength = 10
		txtKuerzel.Name = "txtKuerzel"
		txtKuerzel.Size = New Size(310, 21)
		txtKuerzel.TabIndex = 3
		' 
		' txtBemerkung
		' 
		txtBemerkung.AccessibleDescription = "Freier Text zur Herkunft."
		txtBemerkung.AccessibleName = "Bemerkung"
		txtBemerkung.Location = New Point(152, 115)
		txtBemerkung.MaxLength = 32767
		txtBemerkung.Name = "txtBemerkung"
		txtBemerkung.Size = New Size(310, 232)
		txtBemerkung.TabIndex = 4
		' 
		' txtSynchronisation
		' 
		txtSynchronisation.AccessibleDescription = "Legt fest, ob die Herkunft über den Dienst abgeglichen wird."
		txtSynchronisation.AccessibleName = "Synchronisation"
		txtSynchronisation.Location = New Point(152, 351)
		txtSynchronisation.Name = "txtSynchronisation"
		txtSynchronisation.Size = New Size(310, 21)
		txtSynchronisation.TabIndex = 5
		' 
		' txtKontakt
		' 
		txtKontakt.AccessibleDescription = "Ansprechpartner zu diesem Datenpaket."
		txtKontakt.AccessibleName = "Kontakt"
		txtKontakt.Location = New Point(628, 40)
		txtKontakt.MaxLength = 32767
		txtKontakt.Name = "txtKontakt"
		txtKontakt.Size = New Size(291, 66)
		txtKontakt.TabIndex = 6
		' 
		' txtErfassungstyp
		' 
		txtErfassungstyp.AccessibleDescription = "Art der Erfassung, aus der die Daten stammen."
		txtErfassungstyp.AccessibleName = "Erfassungstyp"
		txtErfassungstyp.Location = New Point(628, 110)
		txtErfassungstyp.Name = "txtErfassungstyp"
		txtErfassungstyp.Size = New Size(291, 21)
		txtErfassungstyp.TabIndex = 7
		' 
		' txtUntersuchungsgebiet
		' 
		txtUntersuchungsgebiet.AccessibleDescription = "Gebiet, auf das sich das Datenpaket bezieht. Die Schaltfläche öffnet die Ortssuche."
		txtUntersuchungsgebiet.AccessibleName = "Untersuchungsgebiet"
		txtUntersuchungsgebiet.ButtonToolTip = "Untersuchungsgebiet auswählen"
		txtUntersuchungsgebiet.Location = New Point(628, 135)
		txtUntersuchungsgebiet.Name = "txtUntersuchungsgebiet"
		txtUntersuchungsgebiet.Size = New Size(255, 21)
		txtUntersuchungsgebiet.TabIndex = 8
		' 
		' cmdDeleteUntersuchungsgebiet
		' 
		cmdDeleteUntersuchungsgebiet.AccessibleDescription = "Entfernt das gewählte Untersuchungsgebiet."
		cmdDeleteUntersuchungsgebiet.AccessibleName = "Untersuchungsgebiet entfernen"
		cmdDeleteUntersuchungsgebiet.Location = New Point(887, 135)
		cmdDeleteUntersuchungsgebiet.Name = "cmdDeleteUntersuchungsgebiet"
		cmdDeleteUntersuchungsgebiet.Size = New Size(32, 22)
		cmdDeleteUntersuchungsgebiet.StyleController = LayoutMain
		cmdDeleteUntersuchungsgebiet.TabIndex = 9
		cmdDeleteUntersuchungsgebiet.ToolTip = "Untersuchungsgebiet entfernen"
		' 
		' txtArten
		' 
		txtArten.AccessibleDescription = "Artengruppen, die das Datenpaket abdeckt."
		txtArten.AccessibleName = "Erfasste Arten"
		txtArten.Location = New Point(628, 160)
		txtArten.MaxLength = 32767
		txtArten.Name = "txtArten"
		txtArten.Size = New Size(291, 64)
		txtArten.TabIndex = 10
		' 
		' txtArtenspektrum
		' 
		txtArtenspektrum.AccessibleDescription = "Wie vollständig das Artenspektrum erfaßt ist."
		txtArtenspektrum.AccessibleName = "Artenspektrum"
		txtArtenspektrum.Location = New Point(628, 228)
		txtArtenspektrum.Name = "txtArtenspektrum"
		txtArtenspektrum.Size = New Size(291, 21)
		txtArtenspektrum.TabIndex = 11
		' 
		' txtErfassungsmethodik
		' 
		txtErfassungsmethodik.AccessibleDescription = "Methodik, nach der die Daten erhoben wurden. Freie Eingabe möglich."
		txtErfassungsmethodik.AccessibleName = "Erfassungsmethodik"
		txtErfassungsmethodik.Location = New Point(628, 253)
		txtErfassungsmethodik.Name = "txtErfassungsmethodik"
		txtErfassungsmethodik.Size = New Size(291, 21)
		txtErfassungsmethodik.TabIndex = 12
		' 
		' txtErfassungszeitraum
		' 
		txtErfassungszeitraum.AccessibleDescription = "Zeitraum, in dem die Daten erhoben wurden."
		txtErfassungszeitraum.AccessibleName = "Erfassungszeitraum"
		txtErfassungszeitraum.Location = New Point(628, 278)
		txtErfassungszeitraum.MaxLength = 32767
		txtErfassungszeitraum.Name = "txtErfassungszeitraum"
		txtErfassungszeitraum.Size = New Size(291, 65)
		txtErfassungszeitraum.TabIndex = 13
		' 
		' txtAnzahl
		' 
		txtAnzahl.AccessibleDescription = "Zahl der Beobachtungen im Datenpaket."
		txtAnzahl.AccessibleName = "Anzahl Beobachtungen"
		txtAnzahl.Location = New Point(628, 347)
		txtAnzahl.MaxLength = 32767
		txtAnzahl.Name = "txtAnzahl"
		txtAnzahl.Size = New Size(291, 21)
		txtAnzahl.TabIndex = 14
		' 
		' txtOnlineAuskunft
		' 
		txtOnlineAuskunft.AccessibleDescription = "Gibt das Datenpaket für die Online-Auskunft frei."
		txtOnlineAuskunft.AccessibleName = "Online-Auskunft"
		txtOnlineAuskunft.Location = New Point(628, 372)
		txtOnlineAuskunft.Name = "txtOnlineAuskunft"
		txtOnlineAuskunft.Size = New Size(291, 21)
		txtOnlineAuskunft.TabIndex = 15
		' 
		' Root
		' 
		Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
		Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
		Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
		Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpLinks, spaceMitte, grpRechts})
		Root.Name = "Root"
		Root.Size = New Size(931, 412)
		Root.Text = "Herkunft"
		Root.TextVisible = True
		' 
		' spaceMitte
		' 
		spaceMitte.AllowHotTrack = False
		spaceMitte.Location = New Point(462, 0)
		spaceMitte.MaxSize = New Size(12, 0)
		spaceMitte.MinSize = New Size(12, 10)
		spaceMitte.Name = "spaceMitte"
		spaceMitte.Size = New Size(12, 372)
		spaceMitte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		spaceMitte.TextSize = New Size(0, 0)
		' 
		' grpLinks
		' 
		grpLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGUIDHerkunft, itemIsVisible, itemHerkunft, itemKuerzel, itemBemerkung, itemSynchronisation})
		grpLinks.Location = New Point(0, 0)
		grpLinks.Name = "grpLinks"
		grpLinks.GroupBordersVisible = False
		grpLinks.Size = New Size(462, 372)
		grpLinks.TextVisible = False
		' 
		' itemGUIDHerkunft
		' 
		itemGUIDHerkunft.Control = txtGUIDHerkunft
		itemGUIDHerkunft.Location = New Point(0, 0)
		itemGUIDHerkunft.Name = "itemGUIDHerkunft"
		itemGUIDHerkunft.Size = New Size(364, 25)
		itemGUIDHerkunft.Text = "&GUID-Herkunft"
		' 
		' itemIsVisible
		' 
		itemIsVisible.Control = chkIsVisible
		itemIsVisible.Location = New Point(364, 0)
		itemIsVisible.Name = "itemIsVisible"
		itemIsVisible.Size = New Size(90, 25)
		itemIsVisible.TextVisible = False
		' 
		' itemHerkunft
		' 
		itemHerkunft.Control = txtHerkunft
		itemHerkunft.Location = New Point(0, 25)
		itemHerkunft.Name = "itemHerkunft"
		itemHerkunft.Size = New Size(454, 25)
		itemHerkunft.Text = "&Herkunft (Datenpaket)"
		' 
		' itemKuerzel
		' 
		itemKuerzel.Control = txtKuerzel
		itemKuerzel.Location = New Point(0, 50)
		itemKuerzel.Name = "itemKuerzel"
		itemKuerzel.Size = New Size(454, 25)
		itemKuerzel.Text = "&Kürzel"
		' 
		' itemBemerkung
		' 
		itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
		itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		itemBemerkung.Control = txtBemerkung
		itemBemerkung.Location = New Point(0, 75)
		itemBemerkung.Name = "itemBemerkung"
		itemBemerkung.Size = New Size(454, 264)
		itemBemerkung.Text = "&Bemerkung"
		' 
		' itemSynchronisation
		' 
		itemSynchronisation.Control = txtSynchronisation
		itemSynchronisation.Location = New Point(0, 339)
		itemSynchronisation.Name = "itemSynchronisation"
		itemSynchronisation.Size = New Size(454, 25)
		itemSynchronisation.Text = "S&ynchronisation"
		' 
		' grpRechts
		' 
		grpRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemKontakt, itemErfassungstyp, itemUntersuchungsgebiet, itemDeleteUntersuchungsgebiet, itemArten, itemArtenspektrum, itemErfassungsmethodik, itemErfassungszeitraum, itemAnzahl, itemOnlineAuskunft})
		grpRechts.Location = New Point(474, 0)
		grpRechts.Name = "grpRechts"
		grpRechts.Size = New Size(437, 372)
		grpRechts.Text = "Details zur Herkunft"
		grpRechts.TextVisible = True
		' 
		' itemKontakt
		' 
		itemKontakt.AppearanceItemCaption.Options.UseTextOptions = True
		itemKontakt.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		itemKontakt.Control = txtKontakt
		itemKontakt.Location = New Point(0, 0)
		itemKontakt.Name = "itemKontakt"
		itemKontakt.Size = New Size(417, 70)
		itemKontakt.Text = "K&ontakt"
		' 
		' itemErfassungstyp
		' 
		itemErfassungstyp.Control = txtErfassungstyp
		itemErfassungstyp.Location = New Point(0, 70)
		itemErfassungstyp.Name = "itemErfassungstyp"
		itemErfassungstyp.Size = New Size(417, 25)
		itemErfassungstyp.Text = "&Erfassungstyp"
		' 
		' itemUntersuchungsgebiet
		' 
		itemUntersuchungsgebiet.Control = txtUntersuchungsgebiet
		itemUntersuchungsgebiet.Location = New Point(0, 95)
		itemUntersuchungsgebiet.Name = "itemUntersuchungsgebiet"
		itemUntersuchungsgebiet.Size = New Size(381, 25)
		itemUntersuchungsgebiet.Text = "&Untersuchungsgebiet"
		' 
		' itemDeleteUntersuchungsgebiet
		' 
		itemDeleteUntersuchungsgebiet.Control = cmdDeleteUntersuchungsgebiet
		itemDeleteUntersuchungsgebiet.Location = New Point(381, 95)
		itemDeleteUntersuchungsgebiet.MaxSize = New Size(36, 0)
		itemDeleteUntersuchungsgebiet.MinSize = New Size(36, 24)
		itemDeleteUntersuchungsgebiet.Name = "itemDeleteUntersuchungsgebiet"
		itemDeleteUntersuchungsgebiet.Size = New Size(36, 25)
		itemDeleteUntersuchungsgebiet.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
		itemDeleteUntersuchungsgebiet.TextVisible = False
		' 
		' itemArten
		' 
		itemArten.AppearanceItemCaption.Options.UseTextOptions = True
		itemArten.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		itemArten.Control = txtArten
		itemArten.Location = New Point(0, 120)
		itemArten.Name = "itemArten"
		itemArten.Size = New Size(417, 68)
		itemArten.Text = "Erfasste &Arten"
		' 
		' itemArtenspektrum
		' 
		itemArtenspektrum.Control = txtArtenspektrum
		itemArtenspektrum.Location = New Point(0, 188)
		itemArtenspektrum.Name = "itemArtenspektrum"
		itemArtenspektrum.Size = New Size(417, 25)
		itemArtenspektrum.Text = "Artens&pektrum"
		' 
		' itemErfassungsmethodik
		' 
		itemErfassungsmethodik.Control = txtErfassungsmethodik
		itemErfassungsmethodik.Location = New Point(0, 213)
		itemErfassungsmethodik.Name = "itemErfassungsmethodik"
		itemErfassungsmethodik.Size = New Size(417, 25)
		itemErfassungsmethodik.Text = "Erfassungs&methodik"
		' 
		' itemErfassungszeitraum
		' 
		itemErfassungszeitraum.AppearanceItemCaption.Options.UseTextOptions = True
		itemErfassungszeitraum.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		itemErfassungszeitraum.Control = txtErfassungszeitraum
		itemErfassungszeitraum.Location = New Point(0, 238)
		itemErfassungszeitraum.Name = "itemErfassungszeitraum"
		itemErfassungszeitraum.Size = New Size(417, 69)
		itemErfassungszeitraum.Text = "Erfassungs&zeitraum"
		' 
		' itemAnzahl
		' 
		itemAnzahl.Control = txtAnzahl
		itemAnzahl.Location = New Point(0, 307)
		itemAnzahl.Name = "itemAnzahl"
		itemAnzahl.Size = New Size(417, 25)
		itemAnzahl.Text = "A&nzahl Beobachtungen"
		' 
		' itemOnlineAuskunft
		' 
		itemOnlineAuskunft.Control = txtOnlineAuskunft
		itemOnlineAuskunft.Location = New Point(0, 332)
		itemOnlineAuskunft.Name = "itemOnlineAuskunft"
		itemOnlineAuskunft.Size = New Size(417, 25)
		itemOnlineAuskunft.Text = "Online-Auskun&ft"
		' 
		' FormFooter
		' 
		FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Übernehmen oder Verwerfen der Herkunft."
		FormFooter.AccessibleName = "Fußleiste"
		FormFooter.ApplyButtonEnabled = True
		FormFooter.ApplyButtonText = "&Übernehmen"
		FormFooter.ApplyButtonVisible = True
		FormFooter.CancelButtonEnabled = True
		FormFooter.CancelButtonText = "&Abbrechen"
		FormFooter.CancelButtonVisible = True
		FormFooter.Dock = DockStyle.Bottom
		FormFooter.HelpButtonEnabled = True
		FormFooter.HelpButtonText = "&Hilfe"
		FormFooter.HelpButtonVisible = False
		FormFooter.LabelText = ""
		FormFooter.LabelVisible = False
		FormFooter.Location = New Point(0, 412)
		FormFooter.Name = "FormFooter"
		FormFooter.OKButtonEnabled = True
		FormFooter.OKButtonText = "&OK"
		FormFooter.OKButtonVisible = True
		FormFooter.ProgressMaximum = 100
		FormFooter.ProgressMinimum = 0
		FormFooter.ProgressStep = 10
		FormFooter.ProgressValue = 0
		FormFooter.ProgressVisible = False
		FormFooter.Size = New Size(931, 38)
		FormFooter.TabIndex = 1
		' 
		' frmEditHerkunft
		' 
		AccessibleDescription = "Dialog zum Anlegen und Bearbeiten einer Herkunft."
		AccessibleName = "Herkunft bearbeiten"
		AutoAcceptButton = False
		AutoScaleDimensions = New SizeF(6F, 13F)
		AutoScaleMode = AutoScaleMode.Font
		ClientSize = New Size(931, 450)
		Controls.Add(LayoutMain)
		Controls.Add(FormFooter)
		IconOptions.ShowIcon = False
		MaximizeBox = False
		MinimizeBox = False
		Name = "frmEditHerkunft"
		ShowInTaskbar = False
		StartPosition = FormStartPosition.CenterScreen
		Text = "Herkunft bearbeiten"
		CType(itemOnlineAuskunft, ComponentModel.ISupportInitialize).EndInit()
		CType(itemAnzahl, ComponentModel.ISupportInitialize).EndInit()
		CType(itemErfassungszeitraum, ComponentModel.ISupportInitialize).EndInit()
		CType(itemErfassungsmethodik, ComponentModel.ISupportInitialize).EndInit()
		CType(itemArtenspektrum, ComponentModel.ISupportInitialize).EndInit()
		CType(itemArten, ComponentModel.ISupportInitialize).EndInit()
		CType(itemDeleteUntersuchungsgebiet, ComponentModel.ISupportInitialize).EndInit()
		CType(itemUntersuchungsgebiet, ComponentModel.ISupportInitialize).EndInit()
		CType(itemErfassungstyp, ComponentModel.ISupportInitialize).EndInit()
		CType(itemKontakt, ComponentModel.ISupportInitialize).EndInit()
		CType(grpRechts, ComponentModel.ISupportInitialize).EndInit()
		CType(itemSynchronisation, ComponentModel.ISupportInitialize).EndInit()
		CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
		CType(itemKuerzel, ComponentModel.ISupportInitialize).EndInit()
		CType(itemHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(itemIsVisible, ComponentModel.ISupportInitialize).EndInit()
		CType(itemGUIDHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(grpLinks, ComponentModel.ISupportInitialize).EndInit()
		CType(Root, ComponentModel.ISupportInitialize).EndInit()
		CType(spaceMitte, ComponentModel.ISupportInitialize).EndInit()
		CType(txtOnlineAuskunft, ComponentModel.ISupportInitialize).EndInit()
		CType(txtAnzahl, ComponentModel.ISupportInitialize).EndInit()
		CType(txtErfassungszeitraum, ComponentModel.ISupportInitialize).EndInit()
		CType(txtErfassungsmethodik, ComponentModel.ISupportInitialize).EndInit()
		CType(txtArtenspektrum, ComponentModel.ISupportInitialize).EndInit()
		CType(txtArten, ComponentModel.ISupportInitialize).EndInit()
		CType(txtUntersuchungsgebiet, ComponentModel.ISupportInitialize).EndInit()
		CType(txtErfassungstyp, ComponentModel.ISupportInitialize).EndInit()
		CType(txtKontakt, ComponentModel.ISupportInitialize).EndInit()
		CType(txtSynchronisation, ComponentModel.ISupportInitialize).EndInit()
		CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
		CType(txtKuerzel, ComponentModel.ISupportInitialize).EndInit()
		CType(txtHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(chkIsVisible.Properties, ComponentModel.ISupportInitialize).EndInit()
		CType(txtGUIDHerkunft, ComponentModel.ISupportInitialize).EndInit()
		CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
		LayoutMain.ResumeLayout(False)
		ResumeLayout(False)
	End Sub
	Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents spaceMitte As DevExpress.XtraLayout.EmptySpaceItem
	Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
	Friend WithEvents grpLinks As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents grpRechts As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents txtGUIDHerkunft As NORNERIO.Standard.Controls.DevEx.EingabeText
	Friend WithEvents itemGUIDHerkunft As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtHerkunft As NORNERIO.Standard.Controls.DevEx.EingabeText
	Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtKuerzel As NORNERIO.Standard.Controls.DevEx.EingabeText
	Friend WithEvents itemKuerzel As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
	Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtSynchronisation As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents itemSynchronisation As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtKontakt As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
	Friend WithEvents itemKontakt As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtErfassungstyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents itemErfassungstyp As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtUntersuchungsgebiet As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
	Friend WithEvents itemUntersuchungsgebiet As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents cmdDeleteUntersuchungsgebiet As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents itemDeleteUntersuchungsgebiet As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtArten As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
	Friend WithEvents itemArten As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtArtenspektrum As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents itemArtenspektrum As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtErfassungsmethodik As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents itemErfassungsmethodik As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtErfassungszeitraum As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
	Friend WithEvents itemErfassungszeitraum As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtAnzahl As NORNERIO.Standard.Controls.DevEx.EingabeText
	Friend WithEvents itemAnzahl As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents txtOnlineAuskunft As NORNERIO.Standard.Controls.DevEx.FilterTextBox
	Friend WithEvents itemOnlineAuskunft As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
