Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditZentrale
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtGUIDZentrale = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBeringungszentrale = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKuerzel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtNamenszusatz = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtKontakt = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStrasse = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPLZ = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtOrt = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtTelefon = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtFax = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMobiltelefon = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txteMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAlias = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerweis = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtSprache = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtLand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtEuring = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtInschrift = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtAdressierung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.chkAktuell = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHomeZentrale = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGUIDZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringungszentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKuerzel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNamenszusatz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKontakt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStrasse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPLZ = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTelefon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFax = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMobiltelefon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemeMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceLinks = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAlias = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerweis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSprache = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEuring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInschrift = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAdressierung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAktuell = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHomeZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtGUIDZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeringungszentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNamenszusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKontakt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobiltelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txteMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdressierung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAktuell.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHomeZentrale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGUIDZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringungszentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKuerzel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNamenszusatz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKontakt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStrasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPLZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMobiltelefon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemeMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAlias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSprache, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInschrift, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAdressierung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktuell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHomeZentrale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtGUIDZentrale)
        Me.LayoutMain.Controls.Add(Me.chkIsVisible)
        Me.LayoutMain.Controls.Add(Me.txtBeringungszentrale)
        Me.LayoutMain.Controls.Add(Me.txtKuerzel)
        Me.LayoutMain.Controls.Add(Me.txtNamenszusatz)
        Me.LayoutMain.Controls.Add(Me.txtKontakt)
        Me.LayoutMain.Controls.Add(Me.txtStrasse)
        Me.LayoutMain.Controls.Add(Me.txtPLZ)
        Me.LayoutMain.Controls.Add(Me.txtOrt)
        Me.LayoutMain.Controls.Add(Me.txtTelefon)
        Me.LayoutMain.Controls.Add(Me.txtFax)
        Me.LayoutMain.Controls.Add(Me.txtMobiltelefon)
        Me.LayoutMain.Controls.Add(Me.txteMail)
        Me.LayoutMain.Controls.Add(Me.txtAlias)
        Me.LayoutMain.Controls.Add(Me.txtVerweis)
        Me.LayoutMain.Controls.Add(Me.txtSprache)
        Me.LayoutMain.Controls.Add(Me.txtLand)
        Me.LayoutMain.Controls.Add(Me.txtEuring)
        Me.LayoutMain.Controls.Add(Me.txtInschrift)
        Me.LayoutMain.Controls.Add(Me.txtAdressierung)
        Me.LayoutMain.Controls.Add(Me.chkAktuell)
        Me.LayoutMain.Controls.Add(Me.chkHomeZentrale)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(926, 345)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtGUIDZentrale
        '
        Me.txtGUIDZentrale.AccessibleDescription = "Kennung der Zentrale. Sie wird vergeben und kann nicht geändert werden."
        Me.txtGUIDZentrale.AccessibleName = "GUID-Zentrale"
        Me.txtGUIDZentrale.IsReadOnly = True
        Me.txtGUIDZentrale.Location = New System.Drawing.Point(152, 40)
        Me.txtGUIDZentrale.MaxLength = 200
        Me.txtGUIDZentrale.Name = "txtGUIDZentrale"
        Me.txtGUIDZentrale.Size = New System.Drawing.Size(340, 21)
        Me.txtGUIDZentrale.TabIndex = 0
        '
        'chkIsVisible
        '
        Me.chkIsVisible.AccessibleDescription = "Steuert, ob die Zentrale in Auswahllisten erscheint."
        Me.chkIsVisible.AccessibleName = "Sichtbar"
        Me.chkIsVisible.Location = New System.Drawing.Point(496, 40)
        Me.chkIsVisible.Name = "chkIsVisible"
        Me.chkIsVisible.Properties.Caption = "S&ichtbar"
        Me.chkIsVisible.Size = New System.Drawing.Size(86, 20)
        Me.chkIsVisible.TabIndex = 1
        '
        'txtBeringungszentrale
        '
        Me.txtBeringungszentrale.AccessibleDescription = "Name der Beringungszentrale."
        Me.txtBeringungszentrale.AccessibleName = "Beringungszentrale"
        Me.txtBeringungszentrale.Location = New System.Drawing.Point(152, 65)
        Me.txtBeringungszentrale.MaxLength = 255
        Me.txtBeringungszentrale.Name = "txtBeringungszentrale"
        Me.txtBeringungszentrale.Size = New System.Drawing.Size(430, 21)
        Me.txtBeringungszentrale.TabIndex = 2
        '
        'txtKuerzel
        '
        Me.txtKuerzel.AccessibleDescription = "Dreistelliges Kürzel der Zentrale."
        Me.txtKuerzel.AccessibleName = "Kürzel"
        Me.txtKuerzel.Location = New System.Drawing.Point(152, 90)
        Me.txtKuerzel.MaxLength = 3
        Me.txtKuerzel.Name = "txtKuerzel"
        Me.txtKuerzel.Size = New System.Drawing.Size(430, 21)
        Me.txtKuerzel.TabIndex = 3
        '
        'txtNamenszusatz
        '
        Me.txtNamenszusatz.AccessibleDescription = "Zusatz zum Namen der Zentrale."
        Me.txtNamenszusatz.AccessibleName = "Namenszusatz"
        Me.txtNamenszusatz.Location = New System.Drawing.Point(152, 115)
        Me.txtNamenszusatz.MaxLength = 255
        Me.txtNamenszusatz.Name = "txtNamenszusatz"
        Me.txtNamenszusatz.Size = New System.Drawing.Size(430, 21)
        Me.txtNamenszusatz.TabIndex = 4
        '
        'txtKontakt
        '
        Me.txtKontakt.AccessibleDescription = "Ansprechpartner in der Zentrale."
        Me.txtKontakt.AccessibleName = "Kontaktperson"
        Me.txtKontakt.Location = New System.Drawing.Point(152, 140)
        Me.txtKontakt.MaxLength = 255
        Me.txtKontakt.Name = "txtKontakt"
        Me.txtKontakt.Size = New System.Drawing.Size(430, 21)
        Me.txtKontakt.TabIndex = 5
        '
        'txtStrasse
        '
        Me.txtStrasse.AccessibleDescription = "Straße und Hausnummer der Zentrale."
        Me.txtStrasse.AccessibleName = "Straße"
        Me.txtStrasse.Location = New System.Drawing.Point(152, 165)
        Me.txtStrasse.MaxLength = 255
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.Size = New System.Drawing.Size(430, 21)
        Me.txtStrasse.TabIndex = 6
        '
        'txtPLZ
        '
        Me.txtPLZ.AccessibleDescription = "Postleitzahl der Zentrale."
        Me.txtPLZ.AccessibleName = "PLZ"
        Me.txtPLZ.Location = New System.Drawing.Point(152, 190)
        Me.txtPLZ.MaxLength = 255
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.Size = New System.Drawing.Size(120, 21)
        Me.txtPLZ.TabIndex = 7
        '
        'txtOrt
        '
        Me.txtOrt.AccessibleDescription = "Ort der Zentrale."
        Me.txtOrt.AccessibleName = "Ort"
        Me.txtOrt.Location = New System.Drawing.Point(320, 190)
        Me.txtOrt.MaxLength = 255
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(262, 21)
        Me.txtOrt.TabIndex = 8
        '
        'txtTelefon
        '
        Me.txtTelefon.AccessibleDescription = "Telefonnummer der Zentrale."
        Me.txtTelefon.AccessibleName = "Telefon"
        Me.txtTelefon.Location = New System.Drawing.Point(152, 215)
        Me.txtTelefon.MaxLength = 255
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.Size = New System.Drawing.Size(430, 21)
        Me.txtTelefon.TabIndex = 9
        '
        'txtFax
        '
        Me.txtFax.AccessibleDescription = "Faxnummer der Zentrale."
        Me.txtFax.AccessibleName = "Fax"
        Me.txtFax.Location = New System.Drawing.Point(152, 240)
        Me.txtFax.MaxLength = 255
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(430, 21)
        Me.txtFax.TabIndex = 10
        '
        'txtMobiltelefon
        '
        Me.txtMobiltelefon.AccessibleDescription = "Mobilnummer der Zentrale."
        Me.txtMobiltelefon.AccessibleName = "Mobiltelefon"
        Me.txtMobiltelefon.Location = New System.Drawing.Point(152, 265)
        Me.txtMobiltelefon.MaxLength = 255
        Me.txtMobiltelefon.Name = "txtMobiltelefon"
        Me.txtMobiltelefon.Size = New System.Drawing.Size(430, 21)
        Me.txtMobiltelefon.TabIndex = 11
        '
        'txteMail
        '
        Me.txteMail.AccessibleDescription = "E-Mail-Adresse der Zentrale."
        Me.txteMail.AccessibleName = "E-Mail-Adresse"
        Me.txteMail.Location = New System.Drawing.Point(152, 290)
        Me.txteMail.MaxLength = 255
        Me.txteMail.Name = "txteMail"
        Me.txteMail.Size = New System.Drawing.Size(430, 21)
        Me.txteMail.TabIndex = 12
        '
        'txtAlias
        '
        Me.txtAlias.AccessibleDescription = "Zentrale, unter deren Kürzel diese Zentrale zusätzlich geführt wird."
        Me.txtAlias.AccessibleName = "Alias"
        Me.txtAlias.Location = New System.Drawing.Point(752, 40)
        Me.txtAlias.Name = "txtAlias"
        Me.txtAlias.Size = New System.Drawing.Size(162, 21)
        Me.txtAlias.TabIndex = 13
        '
        'txtVerweis
        '
        Me.txtVerweis.AccessibleDescription = "Zentrale, auf die verwiesen wird."
        Me.txtVerweis.AccessibleName = "Verweis"
        Me.txtVerweis.Location = New System.Drawing.Point(752, 65)
        Me.txtVerweis.Name = "txtVerweis"
        Me.txtVerweis.Size = New System.Drawing.Size(162, 21)
        Me.txtVerweis.TabIndex = 14
        '
        'txtSprache
        '
        Me.txtSprache.AccessibleDescription = "Sprache der Zentrale."
        Me.txtSprache.AccessibleName = "Sprache"
        Me.txtSprache.Location = New System.Drawing.Point(752, 90)
        Me.txtSprache.Name = "txtSprache"
        Me.txtSprache.Size = New System.Drawing.Size(162, 21)
        Me.txtSprache.TabIndex = 15
        '
        'txtLand
        '
        Me.txtLand.AccessibleDescription = "Land, in dem die Zentrale liegt."
        Me.txtLand.AccessibleName = "Land"
        Me.txtLand.Location = New System.Drawing.Point(752, 115)
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(162, 21)
        Me.txtLand.TabIndex = 16
        '
        'txtEuring
        '
        Me.txtEuring.AccessibleDescription = "Euring-Kennung der Zentrale."
        Me.txtEuring.AccessibleName = "Euring"
        Me.txtEuring.Location = New System.Drawing.Point(752, 140)
        Me.txtEuring.MaxLength = 255
        Me.txtEuring.Name = "txtEuring"
        Me.txtEuring.Size = New System.Drawing.Size(162, 21)
        Me.txtEuring.TabIndex = 17
        '
        'txtInschrift
        '
        Me.txtInschrift.AccessibleDescription = "Inschrift der Ringe dieser Zentrale."
        Me.txtInschrift.AccessibleName = "Inschrift"
        Me.txtInschrift.Location = New System.Drawing.Point(752, 165)
        Me.txtInschrift.MaxLength = 255
        Me.txtInschrift.Name = "txtInschrift"
        Me.txtInschrift.Size = New System.Drawing.Size(162, 21)
        Me.txtInschrift.TabIndex = 18
        '
        'txtAdressierung
        '
        Me.txtAdressierung.AccessibleDescription = "Anrede und Adressform für den Briefdruck."
        Me.txtAdressierung.AccessibleName = "Briefdruck (Adressierung)"
        Me.txtAdressierung.Location = New System.Drawing.Point(752, 190)
        Me.txtAdressierung.Name = "txtAdressierung"
        Me.txtAdressierung.Size = New System.Drawing.Size(162, 21)
        Me.txtAdressierung.TabIndex = 19
        '
        'chkAktuell
        '
        Me.chkAktuell.AccessibleDescription = "Kennzeichnet die Zentrale als aktuell tätig."
        Me.chkAktuell.AccessibleName = "Aktuell"
        Me.chkAktuell.Location = New System.Drawing.Point(752, 215)
        Me.chkAktuell.Name = "chkAktuell"
        Me.chkAktuell.Properties.Caption = ""
        Me.chkAktuell.Size = New System.Drawing.Size(162, 20)
        Me.chkAktuell.TabIndex = 20
        '
        'chkHomeZentrale
        '
        Me.chkHomeZentrale.AccessibleDescription = "Kennzeichnet die Zentrale als Heimatzentrale dieser Datenbank."
        Me.chkHomeZentrale.AccessibleName = "Heimatzentrale"
        Me.chkHomeZentrale.Location = New System.Drawing.Point(752, 239)
        Me.chkHomeZentrale.Name = "chkHomeZentrale"
        Me.chkHomeZentrale.Properties.Caption = ""
        Me.chkHomeZentrale.Size = New System.Drawing.Size(162, 20)
        Me.chkHomeZentrale.TabIndex = 21
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zur Zentrale."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(752, 263)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.Size = New System.Drawing.Size(162, 60)
        Me.txtBemerkung.TabIndex = 22
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLinks, Me.grpRechts})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(926, 345)
        Me.Root.Text = "Zentrale"
        Me.Root.TextVisible = True
        '
        'grpLinks
        '
        Me.grpLinks.GroupBordersVisible = False
        Me.grpLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGUIDZentrale, Me.itemIsVisible, Me.itemBeringungszentrale, Me.itemKuerzel, Me.itemNamenszusatz, Me.itemKontakt, Me.itemStrasse, Me.itemPLZ, Me.itemOrt, Me.itemTelefon, Me.itemFax, Me.itemMobiltelefon, Me.itemeMail, Me.spaceLinks})
        Me.grpLinks.Location = New System.Drawing.Point(0, 0)
        Me.grpLinks.Name = "grpLinks"
        Me.grpLinks.Size = New System.Drawing.Size(594, 305)
        Me.grpLinks.TextVisible = False
        '
        'itemGUIDZentrale
        '
        Me.itemGUIDZentrale.Control = Me.txtGUIDZentrale
        Me.itemGUIDZentrale.Location = New System.Drawing.Point(0, 0)
        Me.itemGUIDZentrale.Name = "itemGUIDZentrale"
        Me.itemGUIDZentrale.Size = New System.Drawing.Size(484, 25)
        Me.itemGUIDZentrale.Text = "&GUID-Zentrale"
        '
        'itemIsVisible
        '
        Me.itemIsVisible.Control = Me.chkIsVisible
        Me.itemIsVisible.Location = New System.Drawing.Point(484, 0)
        Me.itemIsVisible.Name = "itemIsVisible"
        Me.itemIsVisible.Size = New System.Drawing.Size(90, 25)
        Me.itemIsVisible.TextVisible = False
        '
        'itemBeringungszentrale
        '
        Me.itemBeringungszentrale.Control = Me.txtBeringungszentrale
        Me.itemBeringungszentrale.Location = New System.Drawing.Point(0, 25)
        Me.itemBeringungszentrale.Name = "itemBeringungszentrale"
        Me.itemBeringungszentrale.Size = New System.Drawing.Size(574, 25)
        Me.itemBeringungszentrale.Text = "&Beringungszentrale"
        '
        'itemKuerzel
        '
        Me.itemKuerzel.Control = Me.txtKuerzel
        Me.itemKuerzel.Location = New System.Drawing.Point(0, 50)
        Me.itemKuerzel.Name = "itemKuerzel"
        Me.itemKuerzel.Size = New System.Drawing.Size(574, 25)
        Me.itemKuerzel.Text = "&Kürzel"
        '
        'itemNamenszusatz
        '
        Me.itemNamenszusatz.Control = Me.txtNamenszusatz
        Me.itemNamenszusatz.Location = New System.Drawing.Point(0, 75)
        Me.itemNamenszusatz.Name = "itemNamenszusatz"
        Me.itemNamenszusatz.Size = New System.Drawing.Size(574, 25)
        Me.itemNamenszusatz.Text = "&Namenszusatz"
        '
        'itemKontakt
        '
        Me.itemKontakt.Control = Me.txtKontakt
        Me.itemKontakt.Location = New System.Drawing.Point(0, 100)
        Me.itemKontakt.Name = "itemKontakt"
        Me.itemKontakt.Size = New System.Drawing.Size(574, 25)
        Me.itemKontakt.Text = "K&ontaktperson"
        '
        'itemStrasse
        '
        Me.itemStrasse.Control = Me.txtStrasse
        Me.itemStrasse.Location = New System.Drawing.Point(0, 125)
        Me.itemStrasse.Name = "itemStrasse"
        Me.itemStrasse.Size = New System.Drawing.Size(574, 25)
        Me.itemStrasse.Text = "&Straße"
        '
        'itemPLZ
        '
        Me.itemPLZ.Control = Me.txtPLZ
        Me.itemPLZ.Location = New System.Drawing.Point(0, 150)
        Me.itemPLZ.Name = "itemPLZ"
        Me.itemPLZ.Size = New System.Drawing.Size(264, 25)
        Me.itemPLZ.Text = "&PLZ"
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.txtOrt
        Me.itemOrt.Location = New System.Drawing.Point(264, 150)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.Size = New System.Drawing.Size(310, 25)
        Me.itemOrt.Text = "O&rt"
        '
        'itemTelefon
        '
        Me.itemTelefon.Control = Me.txtTelefon
        Me.itemTelefon.Location = New System.Drawing.Point(0, 175)
        Me.itemTelefon.Name = "itemTelefon"
        Me.itemTelefon.Size = New System.Drawing.Size(574, 25)
        Me.itemTelefon.Text = "&Telefon"
        '
        'itemFax
        '
        Me.itemFax.Control = Me.txtFax
        Me.itemFax.Location = New System.Drawing.Point(0, 200)
        Me.itemFax.Name = "itemFax"
        Me.itemFax.Size = New System.Drawing.Size(574, 25)
        Me.itemFax.Text = "&Fax"
        '
        'itemMobiltelefon
        '
        Me.itemMobiltelefon.Control = Me.txtMobiltelefon
        Me.itemMobiltelefon.Location = New System.Drawing.Point(0, 225)
        Me.itemMobiltelefon.Name = "itemMobiltelefon"
        Me.itemMobiltelefon.Size = New System.Drawing.Size(574, 25)
        Me.itemMobiltelefon.Text = "&Mobiltelefon"
        '
        'itemeMail
        '
        Me.itemeMail.Control = Me.txteMail
        Me.itemeMail.Location = New System.Drawing.Point(0, 250)
        Me.itemeMail.Name = "itemeMail"
        Me.itemeMail.Size = New System.Drawing.Size(574, 25)
        Me.itemeMail.Text = "&E-Mail-Adresse"
        '
        'spaceLinks
        '
        Me.spaceLinks.AllowHotTrack = False
        Me.spaceLinks.Location = New System.Drawing.Point(0, 275)
        Me.spaceLinks.Name = "spaceLinks"
        Me.spaceLinks.Size = New System.Drawing.Size(574, 30)
        '
        'grpRechts
        '
        Me.grpRechts.GroupBordersVisible = False
        Me.grpRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAlias, Me.itemVerweis, Me.itemSprache, Me.itemLand, Me.itemEuring, Me.itemInschrift, Me.itemAdressierung, Me.itemAktuell, Me.itemHomeZentrale, Me.itemBemerkung})
        Me.grpRechts.Location = New System.Drawing.Point(594, 0)
        Me.grpRechts.Name = "grpRechts"
        Me.grpRechts.Size = New System.Drawing.Size(312, 305)
        Me.grpRechts.TextVisible = False
        '
        'itemAlias
        '
        Me.itemAlias.Control = Me.txtAlias
        Me.itemAlias.Location = New System.Drawing.Point(0, 0)
        Me.itemAlias.Name = "itemAlias"
        Me.itemAlias.Size = New System.Drawing.Size(292, 25)
        Me.itemAlias.Text = "&Alias"
        '
        'itemVerweis
        '
        Me.itemVerweis.Control = Me.txtVerweis
        Me.itemVerweis.Location = New System.Drawing.Point(0, 25)
        Me.itemVerweis.Name = "itemVerweis"
        Me.itemVerweis.Size = New System.Drawing.Size(292, 25)
        Me.itemVerweis.Text = "&Verweis"
        '
        'itemSprache
        '
        Me.itemSprache.Control = Me.txtSprache
        Me.itemSprache.Location = New System.Drawing.Point(0, 50)
        Me.itemSprache.Name = "itemSprache"
        Me.itemSprache.Size = New System.Drawing.Size(292, 25)
        Me.itemSprache.Text = "Sprac&he"
        '
        'itemLand
        '
        Me.itemLand.Control = Me.txtLand
        Me.itemLand.Location = New System.Drawing.Point(0, 75)
        Me.itemLand.Name = "itemLand"
        Me.itemLand.Size = New System.Drawing.Size(292, 25)
        Me.itemLand.Text = "&Land"
        '
        'itemEuring
        '
        Me.itemEuring.Control = Me.txtEuring
        Me.itemEuring.Location = New System.Drawing.Point(0, 100)
        Me.itemEuring.Name = "itemEuring"
        Me.itemEuring.Size = New System.Drawing.Size(292, 25)
        Me.itemEuring.Text = "E&uring"
        '
        'itemInschrift
        '
        Me.itemInschrift.Control = Me.txtInschrift
        Me.itemInschrift.Location = New System.Drawing.Point(0, 125)
        Me.itemInschrift.Name = "itemInschrift"
        Me.itemInschrift.Size = New System.Drawing.Size(292, 25)
        Me.itemInschrift.Text = "Ins&chrift"
        '
        'itemAdressierung
        '
        Me.itemAdressierung.Control = Me.txtAdressierung
        Me.itemAdressierung.Location = New System.Drawing.Point(0, 150)
        Me.itemAdressierung.Name = "itemAdressierung"
        Me.itemAdressierung.Size = New System.Drawing.Size(292, 25)
        Me.itemAdressierung.Text = "Brief&druck (Adressierung)"
        '
        'itemAktuell
        '
        Me.itemAktuell.Control = Me.chkAktuell
        Me.itemAktuell.Location = New System.Drawing.Point(0, 175)
        Me.itemAktuell.Name = "itemAktuell"
        Me.itemAktuell.Size = New System.Drawing.Size(292, 24)
        Me.itemAktuell.Text = "Aktuell"
        '
        'itemHomeZentrale
        '
        Me.itemHomeZentrale.Control = Me.chkHomeZentrale
        Me.itemHomeZentrale.Location = New System.Drawing.Point(0, 199)
        Me.itemHomeZentrale.Name = "itemHomeZentrale"
        Me.itemHomeZentrale.Size = New System.Drawing.Size(292, 24)
        Me.itemHomeZentrale.Text = "Heimat&zentrale"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        Me.itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 223)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(292, 82)
        Me.itemBemerkung.Text = "Bemerkung"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen der Zentrale."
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 345)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(926, 38)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditZentrale
        '
        Me.AccessibleDescription = "Dialog zum Anlegen und Bearbeiten einer Beringungszentrale."
        Me.AccessibleName = "Zentrale bearbeiten"
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 383)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditZentrale"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Zentrale bearbeiten"
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHomeZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktuell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAdressierung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInschrift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemeMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMobiltelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKontakt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNamenszusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringungszentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemIsVisible, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGUIDZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHomeZentrale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAktuell.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdressierung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInschrift, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSprache, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txteMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobiltelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelefon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPLZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStrasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKontakt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNamenszusatz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKuerzel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeringungszentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsVisible.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGUIDZentrale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpLinks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpRechts As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtGUIDZentrale As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeringungszentrale As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemBeringungszentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKuerzel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemKuerzel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNamenszusatz As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemNamenszusatz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKontakt As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemKontakt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtStrasse As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemStrasse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtPLZ As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemPLZ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtOrt As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtTelefon As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemTelefon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtFax As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemFax As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMobiltelefon As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMobiltelefon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txteMail As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemeMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceLinks As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtAlias As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAlias As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVerweis As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVerweis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSprache As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemSprache As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLand As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemLand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtEuring As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemEuring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtInschrift As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemInschrift As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAdressierung As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAdressierung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkAktuell As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemAktuell As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkHomeZentrale As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemHomeZentrale As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
