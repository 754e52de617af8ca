Namespace DevEx
Partial Class frmEditBeobachter
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtGUIDBeobachter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtBeobachter = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAnrede = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtVorname = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtNachname = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtInstitution = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtStrasse = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtPLZ = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtOrt = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtRegion = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtLand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtTelefon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtFax = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtMobiltelefon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txteMail = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtPersonentyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtSprache = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtBemerkung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtSynchronisation = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtZentrale = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtCodeBeringer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtBeringerStatus = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAktivitaet = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtMitteilung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtVerweis = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAdressierung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtAdresseAlternativ = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtArten = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtSoftware = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtBeringungen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtWiederfunde = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAnsprechberinger = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtBeringergemeinschaft_OLD = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtAnsprechberinger_OLD = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        txtGeburtsdatum = New DevExpress.XtraEditors.DateEdit()
        chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
        txtOnlineAuskunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txteMailOnlineAuskunft = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        lstGruppe = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        lstBatBaseMitglieder = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        GridGroupingControlLizenzen = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        grpRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        SplitterMitte = New DevExpress.XtraLayout.SplitterItem()
        grpBirdBase = New DevExpress.XtraLayout.LayoutControlGroup()
        grpBatBase = New DevExpress.XtraLayout.LayoutControlGroup()
        grpBatBaseMitglieder = New DevExpress.XtraLayout.LayoutControlGroup()
        grpLizenzen = New DevExpress.XtraLayout.LayoutControlGroup()
        grpGruppen = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGUIDBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnrede = New DevExpress.XtraLayout.LayoutControlItem()
        itemVorname = New DevExpress.XtraLayout.LayoutControlItem()
        itemNachname = New DevExpress.XtraLayout.LayoutControlItem()
        itemInstitution = New DevExpress.XtraLayout.LayoutControlItem()
        itemStrasse = New DevExpress.XtraLayout.LayoutControlItem()
        itemPLZ = New DevExpress.XtraLayout.LayoutControlItem()
        itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        itemLand = New DevExpress.XtraLayout.LayoutControlItem()
        itemTelefon = New DevExpress.XtraLayout.LayoutControlItem()
        itemFax = New DevExpress.XtraLayout.LayoutControlItem()
        itemMobiltelefon = New DevExpress.XtraLayout.LayoutControlItem()
        itemEMail = New DevExpress.XtraLayout.LayoutControlItem()
        itemPersonentyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemSprache = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        itemSynchronisation = New DevExpress.XtraLayout.LayoutControlItem()
        itemZentrale = New DevExpress.XtraLayout.LayoutControlItem()
        itemCodeBeringer = New DevExpress.XtraLayout.LayoutControlItem()
        itemBeringerStatus = New DevExpress.XtraLayout.LayoutControlItem()
        itemAktivitaet = New DevExpress.XtraLayout.LayoutControlItem()
        itemMitteilung = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerweis = New DevExpress.XtraLayout.LayoutControlItem()
        itemAdressierung = New DevExpress.XtraLayout.LayoutControlItem()
        itemAdresseAlternativ = New DevExpress.XtraLayout.LayoutControlItem()
        itemArten = New DevExpress.XtraLayout.LayoutControlItem()
        itemSoftware = New DevExpress.XtraLayout.LayoutControlItem()
        itemBeringungen = New DevExpress.XtraLayout.LayoutControlItem()
        itemWiederfunde = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnsprechberinger = New DevExpress.XtraLayout.LayoutControlItem()
        itemBeringergemeinschaftAlt = New DevExpress.XtraLayout.LayoutControlItem()
        itemAnsprechberingerAlt = New DevExpress.XtraLayout.LayoutControlItem()
        itemGeburtsdatum = New DevExpress.XtraLayout.LayoutControlItem()
        itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
        itemOnlineAuskunft = New DevExpress.XtraLayout.LayoutControlItem()
        itemEMailOnlineAuskunft = New DevExpress.XtraLayout.LayoutControlItem()
        itemGruppen = New DevExpress.XtraLayout.LayoutControlItem()
        itemBatBaseMitglieder = New DevExpress.XtraLayout.LayoutControlItem()
        itemLizenzen = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtGUIDBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnrede, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVorname, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNachname, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtInstitution, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtStrasse, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPLZ, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRegion, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtLand, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTelefon, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtFax, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtMobiltelefon, ComponentModel.ISupportInitialize).BeginInit()
        CType(txteMail, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPersonentyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSprache, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSynchronisation, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtZentrale, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtCodeBeringer, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBeringerStatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAktivitaet, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtMitteilung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVerweis, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAdressierung, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAdresseAlternativ, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtArten, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSoftware, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBeringungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtWiederfunde, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnsprechberinger, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBeringergemeinschaft_OLD, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAnsprechberinger_OLD, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtGeburtsdatum.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkIsVisible.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtOnlineAuskunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(txteMailOnlineAuskunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpLinks, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpRechts, ComponentModel.ISupportInitialize).BeginInit()
        CType(SplitterMitte, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBirdBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBatBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBatBaseMitglieder, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpLizenzen, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpGruppen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGUIDBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeobachter, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnrede, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVorname, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemNachname, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemInstitution, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStrasse, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPLZ, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRegion, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLand, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTelefon, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemFax, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMobiltelefon, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEMail, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemPersonentyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSprache, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSynchronisation, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemZentrale, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemCodeBeringer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeringerStatus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAktivitaet, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemMitteilung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerweis, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAdressierung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAdresseAlternativ, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSoftware, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeringungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWiederfunde, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnsprechberinger, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBeringergemeinschaftAlt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAnsprechberingerAlt, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGeburtsdatum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemIsVisible, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOnlineAuskunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEMailOnlineAuskunft, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGruppen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBatBaseMitglieder, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLizenzen, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtGUIDBeobachter)
        LayoutMain.Controls.Add(txtBeobachter)
        LayoutMain.Controls.Add(txtAnrede)
        LayoutMain.Controls.Add(txtVorname)
        LayoutMain.Controls.Add(txtNachname)
        LayoutMain.Controls.Add(txtInstitution)
        LayoutMain.Controls.Add(txtStrasse)
        LayoutMain.Controls.Add(txtPLZ)
        LayoutMain.Controls.Add(txtOrt)
        LayoutMain.Controls.Add(txtRegion)
        LayoutMain.Controls.Add(txtLand)
        LayoutMain.Controls.Add(txtTelefon)
        LayoutMain.Controls.Add(txtFax)
        LayoutMain.Controls.Add(txtMobiltelefon)
        LayoutMain.Controls.Add(txteMail)
        LayoutMain.Controls.Add(txtPersonentyp)
        LayoutMain.Controls.Add(txtSprache)
        LayoutMain.Controls.Add(txtBemerkung)
        LayoutMain.Controls.Add(txtSynchronisation)
        LayoutMain.Controls.Add(txtZentrale)
        LayoutMain.Controls.Add(txtCodeBeringer)
        LayoutMain.Controls.Add(txtBeringerStatus)
        LayoutMain.Controls.Add(txtAktivitaet)
        LayoutMain.Controls.Add(txtMitteilung)
        LayoutMain.Controls.Add(txtVerweis)
        LayoutMain.Controls.Add(txtAdressierung)
        LayoutMain.Controls.Add(txtAdresseAlternativ)
        LayoutMain.Controls.Add(txtArten)
        LayoutMain.Controls.Add(txtSoftware)
        LayoutMain.Controls.Add(txtBeringungen)
        LayoutMain.Controls.Add(txtWiederfunde)
        LayoutMain.Controls.Add(txtAnsprechberinger)
        LayoutMain.Controls.Add(txtBeringergemeinschaft_OLD)
        LayoutMain.Controls.Add(txtAnsprechberinger_OLD)
        LayoutMain.Controls.Add(txtGeburtsdatum)
        LayoutMain.Controls.Add(chkIsVisible)
        LayoutMain.Controls.Add(txtOnlineAuskunft)
        LayoutMain.Controls.Add(txteMailOnlineAuskunft)
        LayoutMain.Controls.Add(lstGruppe)
        LayoutMain.Controls.Add(lstBatBaseMitglieder)
        LayoutMain.Controls.Add(GridGroupingControlLizenzen)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(cEntwurfsbreite, 686)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtGUIDBeobachter
        ' 
        txtGUIDBeobachter.AccessibleDescription = "Die Kennung des Beobachters in der Datenbank."
        txtGUIDBeobachter.AccessibleName = "GUID-Beobachter"
        txtGUIDBeobachter.Location = New Point(160, 40)
        txtGUIDBeobachter.Name = "txtGUIDBeobachter"
        txtGUIDBeobachter.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtGUIDBeobachter.Size = New Size(300, 21)
        txtGUIDBeobachter.TabIndex = 0
        ' 
        ' txtBeobachter
        ' 
        txtBeobachter.AccessibleDescription = "Der Name, unter dem der Beobachter in den Listen erscheint."
        txtBeobachter.AccessibleName = "Angezeigter Name"
        txtBeobachter.Location = New Point(160, 65)
        txtBeobachter.Name = "txtBeobachter"
        txtBeobachter.MaxLength = 255
        txtBeobachter.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtBeobachter.Size = New Size(300, 21)
        txtBeobachter.TabIndex = 1
        ' 
        ' txtAnrede
        ' 
        txtAnrede.AccessibleDescription = "Die Anrede des Beobachters."
        txtAnrede.AccessibleName = "Anrede"
        txtAnrede.Location = New Point(160, 90)
        txtAnrede.Name = "txtAnrede"
        txtAnrede.Size = New Size(300, 21)
        txtAnrede.TabIndex = 2
        ' 
        ' txtVorname
        ' 
        txtVorname.AccessibleDescription = "Der Vorname des Beobachters."
        txtVorname.AccessibleName = "Vorname"
        txtVorname.Location = New Point(160, 115)
        txtVorname.Name = "txtVorname"
        txtVorname.MaxLength = 255
        txtVorname.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtVorname.Size = New Size(300, 21)
        txtVorname.TabIndex = 3
        ' 
        ' txtNachname
        ' 
        txtNachname.AccessibleDescription = "Der Nachname des Beobachters."
        txtNachname.AccessibleName = "Nachname"
        txtNachname.Location = New Point(160, 140)
        txtNachname.Name = "txtNachname"
        txtNachname.MaxLength = 255
        txtNachname.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtNachname.Size = New Size(300, 21)
        txtNachname.TabIndex = 4
        ' 
        ' txtInstitution
        ' 
        txtInstitution.AccessibleDescription = "Die Einrichtung, für die der Beobachter arbeitet."
        txtInstitution.AccessibleName = "Institution"
        txtInstitution.Location = New Point(160, 165)
        txtInstitution.Name = "txtInstitution"
        txtInstitution.MaxLength = 255
        txtInstitution.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtInstitution.Size = New Size(300, 21)
        txtInstitution.TabIndex = 5
        ' 
        ' txtStrasse
        ' 
        txtStrasse.AccessibleDescription = "Die Straße der Anschrift."
        txtStrasse.AccessibleName = "Straße"
        txtStrasse.Location = New Point(160, 190)
        txtStrasse.Name = "txtStrasse"
        txtStrasse.MaxLength = 255
        txtStrasse.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtStrasse.Size = New Size(300, 21)
        txtStrasse.TabIndex = 6
        ' 
        ' txtPLZ
        ' 
        txtPLZ.AccessibleDescription = "Die Postleitzahl der Anschrift."
        txtPLZ.AccessibleName = "PLZ"
        txtPLZ.Location = New Point(160, 215)
        txtPLZ.Name = "txtPLZ"
        txtPLZ.MaxLength = 255
        txtPLZ.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtPLZ.Size = New Size(300, 21)
        txtPLZ.TabIndex = 7
        ' 
        ' txtOrt
        ' 
        txtOrt.AccessibleDescription = "Der Ort der Anschrift."
        txtOrt.AccessibleName = "Ort"
        txtOrt.Location = New Point(160, 240)
        txtOrt.Name = "txtOrt"
        txtOrt.MaxLength = 255
        txtOrt.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtOrt.Size = New Size(300, 21)
        txtOrt.TabIndex = 8
        ' 
        ' txtRegion
        ' 
        txtRegion.AccessibleDescription = "Die Region, in der der Beobachter arbeitet."
        txtRegion.AccessibleName = "Region"
        txtRegion.Location = New Point(160, 265)
        txtRegion.Name = "txtRegion"
        txtRegion.MaxLength = 255
        txtRegion.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtRegion.Size = New Size(300, 21)
        txtRegion.TabIndex = 9
        ' 
        ' txtLand
        ' 
        txtLand.AccessibleDescription = "Das Land der Anschrift."
        txtLand.AccessibleName = "Land"
        txtLand.Location = New Point(160, 290)
        txtLand.Name = "txtLand"
        txtLand.Size = New Size(300, 21)
        txtLand.TabIndex = 10
        ' 
        ' txtTelefon
        ' 
        txtTelefon.AccessibleDescription = "Die Rufnummer des Beobachters."
        txtTelefon.AccessibleName = "Telefon"
        txtTelefon.Location = New Point(160, 315)
        txtTelefon.Name = "txtTelefon"
        txtTelefon.MaxLength = 255
        txtTelefon.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtTelefon.Size = New Size(300, 21)
        txtTelefon.TabIndex = 11
        ' 
        ' txtFax
        ' 
        txtFax.AccessibleDescription = "Die Faxnummer des Beobachters."
        txtFax.AccessibleName = "Fax"
        txtFax.Location = New Point(160, 340)
        txtFax.Name = "txtFax"
        txtFax.MaxLength = 255
        txtFax.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtFax.Size = New Size(300, 21)
        txtFax.TabIndex = 12
        ' 
        ' txtMobiltelefon
        ' 
        txtMobiltelefon.AccessibleDescription = "Die Mobilrufnummer des Beobachters."
        txtMobiltelefon.AccessibleName = "Mobiltelefon"
        txtMobiltelefon.Location = New Point(160, 365)
        txtMobiltelefon.Name = "txtMobiltelefon"
        txtMobiltelefon.MaxLength = 255
        txtMobiltelefon.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtMobiltelefon.Size = New Size(300, 21)
        txtMobiltelefon.TabIndex = 13
        ' 
        ' txteMail
        ' 
        txteMail.AccessibleDescription = "Die E-Mail-Adresse des Beobachters."
        txteMail.AccessibleName = "E-Mail-Adresse"
        txteMail.Location = New Point(160, 390)
        txteMail.Name = "txteMail"
        txteMail.MaxLength = 255
        txteMail.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txteMail.Size = New Size(300, 21)
        txteMail.TabIndex = 14
        ' 
        ' txtPersonentyp
        ' 
        txtPersonentyp.AccessibleDescription = "Die Art des Eintrags; sie entscheidet, welche Angaben rechts erscheinen."
        txtPersonentyp.AccessibleName = "Personentyp"
        txtPersonentyp.Location = New Point(160, 415)
        txtPersonentyp.Name = "txtPersonentyp"
        txtPersonentyp.Size = New Size(300, 21)
        txtPersonentyp.TabIndex = 15
        ' 
        ' txtSprache
        ' 
        txtSprache.AccessibleDescription = "Die Sprache, in der der Beobachter angeschrieben wird."
        txtSprache.AccessibleName = "Sprache"
        txtSprache.Location = New Point(160, 440)
        txtSprache.Name = "txtSprache"
        txtSprache.Size = New Size(300, 21)
        txtSprache.TabIndex = 16
        ' 
        ' txtBemerkung
        ' 
        txtBemerkung.AccessibleDescription = "Freier Text zum Beobachter."
        txtBemerkung.AccessibleName = "Bemerkung"
        txtBemerkung.Location = New Point(160, 465)
        txtBemerkung.Name = "txtBemerkung"
        txtBemerkung.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtBemerkung.IsMultiLine = True
        txtBemerkung.Size = New Size(300, 21)
        txtBemerkung.TabIndex = 17
        ' 
        ' txtSynchronisation
        ' 
        txtSynchronisation.AccessibleDescription = "Legt fest, ob der Eintrag mit dem Dienst abgeglichen wird."
        txtSynchronisation.AccessibleName = "Synchronisation"
        txtSynchronisation.Location = New Point(160, 490)
        txtSynchronisation.Name = "txtSynchronisation"
        txtSynchronisation.Size = New Size(300, 21)
        txtSynchronisation.TabIndex = 18
        ' 
        ' txtZentrale
        ' 
        txtZentrale.AccessibleDescription = "Die Beringungszentrale, der der Beringer angehört."
        txtZentrale.AccessibleName = "Beringer der Zentrale"
        txtZentrale.Location = New Point(160, 515)
        txtZentrale.Name = "txtZentrale"
        txtZentrale.MaxLength = 3
        txtZentrale.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtZentrale.MinimumSize = New Size(160, 0)
        txtZentrale.Size = New Size(300, 21)
        txtZentrale.TabIndex = 19
        ' 
        ' txtCodeBeringer
        ' 
        txtCodeBeringer.AccessibleDescription = "Die Nummer des Beringers bei seiner Zentrale."
        txtCodeBeringer.AccessibleName = "Beringer Nummer"
        txtCodeBeringer.Location = New Point(160, 540)
        txtCodeBeringer.Name = "txtCodeBeringer"
        txtCodeBeringer.MaxLength = 4
        txtCodeBeringer.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtCodeBeringer.MinimumSize = New Size(160, 0)
        txtCodeBeringer.Size = New Size(300, 21)
        txtCodeBeringer.TabIndex = 20
        ' 
        ' txtBeringerStatus
        ' 
        txtBeringerStatus.AccessibleDescription = "Der Status des Beringers."
        txtBeringerStatus.AccessibleName = "Beringer-Status"
        txtBeringerStatus.Location = New Point(160, 565)
        txtBeringerStatus.Name = "txtBeringerStatus"
        txtBeringerStatus.MinimumSize = New Size(160, 0)
        txtBeringerStatus.Size = New Size(300, 21)
        txtBeringerStatus.TabIndex = 21
        ' 
        ' txtAktivitaet
        ' 
        txtAktivitaet.AccessibleDescription = "Wie aktiv der Beringer ist."
        txtAktivitaet.AccessibleName = "Aktivität"
        txtAktivitaet.Location = New Point(160, 590)
        txtAktivitaet.Name = "txtAktivitaet"
        txtAktivitaet.MinimumSize = New Size(160, 0)
        txtAktivitaet.Size = New Size(300, 21)
        txtAktivitaet.TabIndex = 22
        ' 
        ' txtMitteilung
        ' 
        txtMitteilung.AccessibleDescription = "Auf welchem Weg der Beringer Mitteilungen erhält."
        txtMitteilung.AccessibleName = "Mitteilungen"
        txtMitteilung.Location = New Point(160, 615)
        txtMitteilung.Name = "txtMitteilung"
        txtMitteilung.MinimumSize = New Size(160, 0)
        txtMitteilung.Size = New Size(300, 21)
        txtMitteilung.TabIndex = 23
        ' 
        ' txtVerweis
        ' 
        txtVerweis.AccessibleDescription = "Der Beobachter, auf den dieser Eintrag verweist."
        txtVerweis.AccessibleName = "Verweis"
        txtVerweis.Location = New Point(160, 640)
        txtVerweis.Name = "txtVerweis"
        txtVerweis.MinimumSize = New Size(160, 0)
        txtVerweis.Size = New Size(300, 21)
        txtVerweis.TabIndex = 24
        ' 
        ' txtAdressierung
        ' 
        txtAdressierung.AccessibleDescription = "Wie die Anschrift im Briefdruck gesetzt wird."
        txtAdressierung.AccessibleName = "Briefdruck (Adressierung)"
        txtAdressierung.Location = New Point(160, 665)
        txtAdressierung.Name = "txtAdressierung"
        txtAdressierung.MinimumSize = New Size(160, 0)
        txtAdressierung.Size = New Size(300, 21)
        txtAdressierung.TabIndex = 25
        ' 
        ' txtAdresseAlternativ
        ' 
        txtAdresseAlternativ.AccessibleDescription = "Eine abweichende Anschrift für den Briefverkehr."
        txtAdresseAlternativ.AccessibleName = "Alternative Adresse"
        txtAdresseAlternativ.Location = New Point(160, 690)
        txtAdresseAlternativ.Name = "txtAdresseAlternativ"
        txtAdresseAlternativ.MaxLength = 255
        txtAdresseAlternativ.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtAdresseAlternativ.IsMultiLine = True
        txtAdresseAlternativ.MinimumSize = New Size(160, 0)
        txtAdresseAlternativ.Size = New Size(300, 21)
        txtAdresseAlternativ.TabIndex = 26
        ' 
        ' txtArten
        ' 
        txtArten.AccessibleDescription = "Die Arten, für die der Beringer zugelassen ist."
        txtArten.AccessibleName = "Arten"
        txtArten.Location = New Point(160, 715)
        txtArten.Name = "txtArten"
        txtArten.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtArten.IsMultiLine = True
        txtArten.MinimumSize = New Size(160, 0)
        txtArten.Size = New Size(300, 21)
        txtArten.TabIndex = 27
        ' 
        ' txtSoftware
        ' 
        txtSoftware.AccessibleDescription = "Weitere Angaben zum Beringer."
        txtSoftware.AccessibleName = "Weitere Informationen"
        txtSoftware.Location = New Point(160, 740)
        txtSoftware.Name = "txtSoftware"
        txtSoftware.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtSoftware.IsMultiLine = True
        txtSoftware.MinimumSize = New Size(160, 0)
        txtSoftware.Size = New Size(300, 21)
        txtSoftware.TabIndex = 28
        ' 
        ' txtBeringungen
        ' 
        txtBeringungen.AccessibleDescription = "Die Zahl der Beringungen des Beringers."
        txtBeringungen.AccessibleName = "Anzahl Beringungen"
        txtBeringungen.Location = New Point(160, 765)
        txtBeringungen.Name = "txtBeringungen"
        txtBeringungen.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtBeringungen.MinimumSize = New Size(160, 0)
        txtBeringungen.Size = New Size(300, 21)
        txtBeringungen.TabIndex = 29
        ' 
        ' txtWiederfunde
        ' 
        txtWiederfunde.AccessibleDescription = "Die Zahl der Wiederfunde des Beringers."
        txtWiederfunde.AccessibleName = "Anzahl Wiederfunde"
        txtWiederfunde.Location = New Point(160, 790)
        txtWiederfunde.Name = "txtWiederfunde"
        txtWiederfunde.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtWiederfunde.MinimumSize = New Size(160, 0)
        txtWiederfunde.Size = New Size(300, 21)
        txtWiederfunde.TabIndex = 30
        ' 
        ' txtAnsprechberinger
        ' 
        txtAnsprechberinger.AccessibleDescription = "Der Beringer, der die Gemeinschaft vertritt."
        txtAnsprechberinger.AccessibleName = "Ansprechberinger"
        txtAnsprechberinger.Location = New Point(160, 815)
        txtAnsprechberinger.Name = "txtAnsprechberinger"
        txtAnsprechberinger.MinimumSize = New Size(160, 0)
        txtAnsprechberinger.Size = New Size(300, 21)
        txtAnsprechberinger.TabIndex = 31
        ' 
        ' txtBeringergemeinschaft_OLD
        ' 
        txtBeringergemeinschaft_OLD.AccessibleDescription = "Die frühere Freitextangabe zur Beringergemeinschaft."
        txtBeringergemeinschaft_OLD.AccessibleName = "Beringergemeinschaft (veraltet)"
        txtBeringergemeinschaft_OLD.Location = New Point(160, 840)
        txtBeringergemeinschaft_OLD.Name = "txtBeringergemeinschaft_OLD"
        txtBeringergemeinschaft_OLD.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtBeringergemeinschaft_OLD.IsMultiLine = True
        txtBeringergemeinschaft_OLD.MinimumSize = New Size(160, 0)
        txtBeringergemeinschaft_OLD.Size = New Size(300, 21)
        txtBeringergemeinschaft_OLD.TabIndex = 32
        ' 
        ' txtAnsprechberinger_OLD
        ' 
        txtAnsprechberinger_OLD.AccessibleDescription = "Die frühere Freitextangabe zum Ansprechberinger."
        txtAnsprechberinger_OLD.AccessibleName = "Ansprechberinger (veraltet)"
        txtAnsprechberinger_OLD.Location = New Point(160, 865)
        txtAnsprechberinger_OLD.Name = "txtAnsprechberinger_OLD"
        txtAnsprechberinger_OLD.MaxLength = 255
        txtAnsprechberinger_OLD.Type = Standard.Controls.DevEx.Eingabe.eType.Text
        txtAnsprechberinger_OLD.MinimumSize = New Size(160, 0)
        txtAnsprechberinger_OLD.Size = New Size(300, 21)
        txtAnsprechberinger_OLD.TabIndex = 33
        ' 
        ' txtGeburtsdatum
        ' 
        txtGeburtsdatum.AccessibleDescription = "Das Geburtsdatum des Beobachters."
        txtGeburtsdatum.AccessibleName = "Geburtsdatum"
        txtGeburtsdatum.EditValue = Nothing
        txtGeburtsdatum.Location = New Point(160, 890)
        txtGeburtsdatum.Name = "txtGeburtsdatum"
        txtGeburtsdatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        txtGeburtsdatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        txtGeburtsdatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        txtGeburtsdatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        txtGeburtsdatum.Properties.Mask.UseMaskAsDisplayFormat = True
        txtGeburtsdatum.Properties.NullText = ""
        txtGeburtsdatum.Properties.ShowClear = True
        txtGeburtsdatum.Properties.ShowToday = True
        txtGeburtsdatum.Size = New Size(300, 21)
        txtGeburtsdatum.TabIndex = 34
        ' 
        ' chkIsVisible
        ' 
        chkIsVisible.AccessibleDescription = "Zeigt den Beobachter in den Auswahllisten."
        chkIsVisible.AccessibleName = "Sichtbar"
        chkIsVisible.Location = New Point(160, 915)
        chkIsVisible.Name = "chkIsVisible"
        chkIsVisible.Properties.Caption = "Sich&tbar"
        chkIsVisible.Size = New Size(120, 20)
        chkIsVisible.TabIndex = 35
        ' 
        ' txtOnlineAuskunft
        ' 
        txtOnlineAuskunft.AccessibleDescription = "Gibt den Beobachter für die Online-Auskunft frei."
        txtOnlineAuskunft.AccessibleName = "Online-Auskunft"
        txtOnlineAuskunft.Location = New Point(160, 939)
        txtOnlineAuskunft.Name = "txtOnlineAuskunft"
        txtOnlineAuskunft.Size = New Size(300, 21)
        txtOnlineAuskunft.TabIndex = 36
        ' 
        ' txteMailOnlineAuskunft
        ' 
        txteMailOnlineAuskunft.AccessibleDescription = "Zeigt die E-Mail-Adresse in der Online-Auskunft."
        txteMailOnlineAuskunft.AccessibleName = "E-Mail-Adresse in Online-Auskunft"
        txteMailOnlineAuskunft.Location = New Point(160, 963)
        txteMailOnlineAuskunft.Name = "txteMailOnlineAuskunft"
        txteMailOnlineAuskunft.Size = New Size(300, 21)
        txteMailOnlineAuskunft.TabIndex = 37
        ' 
        ' lstGruppe
        ' 
        lstGruppe.AccessibleDescription = "Die Beringer, die zur Gruppe gehören."
        lstGruppe.AccessibleName = "Mitglieder"
        lstGruppe.Location = New Point(490, 40)
        lstGruppe.Name = "lstGruppe"
        lstGruppe.Size = New Size(420, 300)
        lstGruppe.TabIndex = 38
        ' 
        ' lstBatBaseMitglieder
        ' 
        lstBatBaseMitglieder.AccessibleDescription = "Die Beringer, die zur Beringergemeinschaft gehören."
        lstBatBaseMitglieder.AccessibleName = "Mitglieder Beringergemeinschaft"
        lstBatBaseMitglieder.Location = New Point(490, 40)
        lstBatBaseMitglieder.Name = "lstBatBaseMitglieder"
        lstBatBaseMitglieder.Size = New Size(420, 300)
        lstBatBaseMitglieder.TabIndex = 39
        ' 
        ' GridGroupingControlLizenzen
        ' 
        GridGroupingControlLizenzen.AccessibleDescription = "Die Lizenzen des Beringers."
        GridGroupingControlLizenzen.AccessibleName = "Lizenzen"
        GridGroupingControlLizenzen.Location = New Point(490, 40)
        GridGroupingControlLizenzen.Name = "GridGroupingControlLizenzen"
        GridGroupingControlLizenzen.Size = New Size(420, 300)
        GridGroupingControlLizenzen.TabIndex = 40
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpLinks, SplitterMitte, grpRechts})
        Root.Name = "Root"
        Root.Size = New Size(cEntwurfsbreite, 686)
        Root.Text = "Beobachter"
        Root.TextVisible = True
        ' 
        ' grpLinks
        ' 
        grpLinks.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGUIDBeobachter, itemIsVisible, itemBeobachter, itemAnrede, itemVorname, itemNachname, itemInstitution, itemStrasse, itemPLZ, itemOrt, itemRegion, itemLand, itemTelefon, itemFax, itemMobiltelefon, itemEMail, itemPersonentyp, itemSprache, itemGeburtsdatum, itemBemerkung, itemSynchronisation, itemOnlineAuskunft, itemEMailOnlineAuskunft})
        grpLinks.Location = New Point(0, 0)
        grpLinks.Name = "grpLinks"
        grpLinks.GroupBordersVisible = False
        grpLinks.Size = New Size(cEntwurfsbreiteLinks, 666)
        grpLinks.TextVisible = False
        ' 
        ' SplitterMitte
        ' 
        SplitterMitte.AllowHotTrack = True
        SplitterMitte.FixedStyle = DevExpress.XtraLayout.SplitterItemFixedStyles.LeftTop
        SplitterMitte.Location = New Point(cEntwurfsbreiteLinks, 0)
        SplitterMitte.Name = "SplitterMitte"
        SplitterMitte.Size = New Size(6, 666)
        ' 
        ' grpRechts
        ' 
        grpRechts.GroupBordersVisible = False
        grpRechts.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpBirdBase, grpBatBase, grpLizenzen, grpGruppen})
        grpRechts.Location = New Point(626, 0)
        grpRechts.Name = "grpRechts"
        grpRechts.Size = New Size(534, 666)
        grpRechts.TextVisible = False
        grpRechts.MinSize = New Size(430, 0)
        grpRechts.MaxSize = Size.Empty
        ' 
        ' grpBirdBase
        ' 
        grpBirdBase.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpBirdBase.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemZentrale, itemCodeBeringer, itemBeringerStatus, itemAktivitaet, itemMitteilung, itemVerweis, itemAdressierung, itemAdresseAlternativ, itemArten, itemSoftware})
        grpBirdBase.Location = New Point(0, 0)
        grpBirdBase.Name = "grpBirdBase"
        grpBirdBase.Size = New Size(540, 666)
        grpBirdBase.Text = "BirdBase Details"
        grpBirdBase.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' grpBatBase
        ' 
        grpBatBase.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpBatBase.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBeringungen, itemWiederfunde, itemAnsprechberinger, grpBatBaseMitglieder, itemBeringergemeinschaftAlt, itemAnsprechberingerAlt})
        grpBatBase.Location = New Point(0, 666)
        grpBatBase.Name = "grpBatBase"
        grpBatBase.Size = New Size(540, 666)
        grpBatBase.Text = "BatBase Details"
        grpBatBase.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' grpBatBaseMitglieder
        ' 
        grpBatBaseMitglieder.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpBatBaseMitglieder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBatBaseMitglieder})
        grpBatBaseMitglieder.Location = New Point(0, 80)
        grpBatBaseMitglieder.Name = "grpBatBaseMitglieder"
        grpBatBaseMitglieder.Size = New Size(540, 220)
        grpBatBaseMitglieder.Text = "Mitglieder Beringergemeinschaft"
        ' 
        ' grpLizenzen
        ' 
        grpLizenzen.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpLizenzen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLizenzen})
        grpLizenzen.Location = New Point(0, 1332)
        grpLizenzen.Name = "grpLizenzen"
        grpLizenzen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpLizenzen.Size = New Size(540, 666)
        grpLizenzen.Text = "Lizenzen"
        grpLizenzen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' grpGruppen
        ' 
        grpGruppen.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        grpGruppen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGruppen})
        grpGruppen.Location = New Point(0, 1998)
        grpGruppen.Name = "grpGruppen"
        grpGruppen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        grpGruppen.Size = New Size(540, 666)
        grpGruppen.Text = "Mitglieder"
        grpGruppen.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' itemGUIDBeobachter
        ' 
        itemGUIDBeobachter.Control = txtGUIDBeobachter
        itemGUIDBeobachter.Location = New Point(0, 0)
        itemGUIDBeobachter.Name = "itemGUIDBeobachter"
        itemGUIDBeobachter.Size = New Size(440, 25)
        itemGUIDBeobachter.Text = "&GUID-Beobachter"
        ' 
        ' itemIsVisible
        ' 
        itemIsVisible.Control = chkIsVisible
        itemIsVisible.Location = New Point(440, 0)
        itemIsVisible.Name = "itemIsVisible"
        itemIsVisible.Size = New Size(160, 25)
        itemIsVisible.TextVisible = False
        ' 
        ' itemBeobachter
        ' 
        itemBeobachter.Control = txtBeobachter
        itemBeobachter.Location = New Point(0, 25)
        itemBeobachter.Name = "itemBeobachter"
        itemBeobachter.Size = New Size(600, 25)
        itemBeobachter.Text = "Angezeigter &Name"
        ' 
        ' itemAnrede
        ' 
        itemAnrede.Control = txtAnrede
        itemAnrede.Location = New Point(0, 50)
        itemAnrede.Name = "itemAnrede"
        itemAnrede.Size = New Size(600, 25)
        itemAnrede.Text = "A&nrede"
        ' 
        ' itemVorname
        ' 
        itemVorname.Control = txtVorname
        itemVorname.Location = New Point(0, 75)
        itemVorname.Name = "itemVorname"
        itemVorname.Size = New Size(600, 25)
        itemVorname.Text = "&Vorname"
        ' 
        ' itemNachname
        ' 
        itemNachname.Control = txtNachname
        itemNachname.Location = New Point(0, 100)
        itemNachname.Name = "itemNachname"
        itemNachname.Size = New Size(600, 25)
        itemNachname.Text = "N&achname"
        ' 
        ' itemInstitution
        ' 
        itemInstitution.Control = txtInstitution
        itemInstitution.Location = New Point(0, 125)
        itemInstitution.Name = "itemInstitution"
        itemInstitution.Size = New Size(600, 25)
        itemInstitution.Text = "&Institution"
        ' 
        ' itemStrasse
        ' 
        itemStrasse.Control = txtStrasse
        itemStrasse.Location = New Point(0, 150)
        itemStrasse.Name = "itemStrasse"
        itemStrasse.Size = New Size(600, 25)
        itemStrasse.Text = "&Straße"
        ' 
        ' itemPLZ
        ' 
        itemPLZ.Control = txtPLZ
        itemPLZ.Location = New Point(0, 175)
        itemPLZ.Name = "itemPLZ"
        itemPLZ.Size = New Size(310, 25)
        itemPLZ.Text = "&PLZ / Ort"
        ' 
        ' itemOrt
        ' 
        itemOrt.Control = txtOrt
        itemOrt.Location = New Point(310, 175)
        itemOrt.Name = "itemOrt"
        itemOrt.Size = New Size(290, 25)
        itemOrt.TextVisible = False
        ' 
        ' itemRegion
        ' 
        itemRegion.Control = txtRegion
        itemRegion.Location = New Point(0, 200)
        itemRegion.Name = "itemRegion"
        itemRegion.Size = New Size(600, 25)
        itemRegion.Text = "&Region"
        ' 
        ' itemLand
        ' 
        itemLand.Control = txtLand
        itemLand.Location = New Point(0, 225)
        itemLand.Name = "itemLand"
        itemLand.Size = New Size(600, 25)
        itemLand.Text = "&Land"
        ' 
        ' itemTelefon
        ' 
        itemTelefon.Control = txtTelefon
        itemTelefon.Location = New Point(0, 250)
        itemTelefon.Name = "itemTelefon"
        itemTelefon.Size = New Size(600, 25)
        itemTelefon.Text = "&Telefon"
        ' 
        ' itemFax
        ' 
        itemFax.Control = txtFax
        itemFax.Location = New Point(0, 275)
        itemFax.Name = "itemFax"
        itemFax.Size = New Size(600, 25)
        itemFax.Text = "&Fax"
        ' 
        ' itemMobiltelefon
        ' 
        itemMobiltelefon.Control = txtMobiltelefon
        itemMobiltelefon.Location = New Point(0, 300)
        itemMobiltelefon.Name = "itemMobiltelefon"
        itemMobiltelefon.Size = New Size(600, 25)
        itemMobiltelefon.Text = "&Mobiltelefon"
        ' 
        ' itemEMail
        ' 
        itemEMail.Control = txteMail
        itemEMail.Location = New Point(0, 325)
        itemEMail.Name = "itemEMail"
        itemEMail.Size = New Size(600, 25)
        itemEMail.Text = "&E-Mail-Adresse"
        ' 
        ' itemPersonentyp
        ' 
        itemPersonentyp.Control = txtPersonentyp
        itemPersonentyp.Location = New Point(0, 350)
        itemPersonentyp.Name = "itemPersonentyp"
        itemPersonentyp.Size = New Size(600, 25)
        itemPersonentyp.Text = "Personen&typ"
        ' 
        ' itemSprache
        ' 
        itemSprache.Control = txtSprache
        itemSprache.Location = New Point(0, 375)
        itemSprache.Name = "itemSprache"
        itemSprache.Size = New Size(600, 25)
        itemSprache.Text = "Sprac&he"
        ' 
        ' itemGeburtsdatum
        ' 
        itemGeburtsdatum.Control = txtGeburtsdatum
        itemGeburtsdatum.Location = New Point(0, 400)
        itemGeburtsdatum.Name = "itemGeburtsdatum"
        itemGeburtsdatum.Size = New Size(600, 25)
        itemGeburtsdatum.Text = "&Geburtsdatum"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.AppearanceItemCaption.Options.UseTextOptions = True
        itemBemerkung.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemBemerkung.Control = txtBemerkung
        itemBemerkung.Location = New Point(0, 425)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(600, 70)
        itemBemerkung.Text = "&Bemerkung"
        itemBemerkung.MinSize = New Size(0, 70)
        itemBemerkung.MaxSize = Size.Empty
        itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' itemSynchronisation
        ' 
        itemSynchronisation.Control = txtSynchronisation
        itemSynchronisation.Location = New Point(0, 495)
        itemSynchronisation.Name = "itemSynchronisation"
        itemSynchronisation.Size = New Size(600, 25)
        itemSynchronisation.Text = "S&ynchronisation"
        ' 
        ' itemOnlineAuskunft
        ' 
        itemOnlineAuskunft.Control = txtOnlineAuskunft
        itemOnlineAuskunft.Location = New Point(0, 520)
        itemOnlineAuskunft.Name = "itemOnlineAuskunft"
        itemOnlineAuskunft.Size = New Size(600, 25)
        itemOnlineAuskunft.Text = "&Online-Auskunft"
        ' 
        ' itemEMailOnlineAuskunft
        ' 
        itemEMailOnlineAuskunft.Control = txteMailOnlineAuskunft
        itemEMailOnlineAuskunft.Location = New Point(0, 545)
        itemEMailOnlineAuskunft.Name = "itemEMailOnlineAuskunft"
        itemEMailOnlineAuskunft.Size = New Size(600, 25)
        itemEMailOnlineAuskunft.Text = "E-Mail in Online-A&uskunft"
        ' 
        ' itemZentrale
        ' 
        itemZentrale.Control = txtZentrale
        itemZentrale.Location = New Point(0, 0)
        itemZentrale.Name = "itemZentrale"
        itemZentrale.Size = New Size(520, 25)
        itemZentrale.Text = "Beringer der &Zentrale"
        ' 
        ' itemCodeBeringer
        ' 
        itemCodeBeringer.Control = txtCodeBeringer
        itemCodeBeringer.Location = New Point(0, 25)
        itemCodeBeringer.Name = "itemCodeBeringer"
        itemCodeBeringer.Size = New Size(520, 25)
        itemCodeBeringer.Text = "Beringer &Nummer"
        ' 
        ' itemBeringerStatus
        ' 
        itemBeringerStatus.Control = txtBeringerStatus
        itemBeringerStatus.Location = New Point(0, 50)
        itemBeringerStatus.Name = "itemBeringerStatus"
        itemBeringerStatus.Size = New Size(520, 25)
        itemBeringerStatus.Text = "Beringer-&Status"
        ' 
        ' itemAktivitaet
        ' 
        itemAktivitaet.Control = txtAktivitaet
        itemAktivitaet.Location = New Point(0, 75)
        itemAktivitaet.Name = "itemAktivitaet"
        itemAktivitaet.Size = New Size(520, 25)
        itemAktivitaet.Text = "&Aktivität"
        ' 
        ' itemMitteilung
        ' 
        itemMitteilung.Control = txtMitteilung
        itemMitteilung.Location = New Point(0, 100)
        itemMitteilung.Name = "itemMitteilung"
        itemMitteilung.Size = New Size(520, 25)
        itemMitteilung.Text = "&Mitteilungen"
        ' 
        ' itemVerweis
        ' 
        itemVerweis.Control = txtVerweis
        itemVerweis.Location = New Point(0, 125)
        itemVerweis.Name = "itemVerweis"
        itemVerweis.Size = New Size(520, 25)
        itemVerweis.Text = "&Verweis"
        ' 
        ' itemAdressierung
        ' 
        itemAdressierung.Control = txtAdressierung
        itemAdressierung.Location = New Point(0, 150)
        itemAdressierung.Name = "itemAdressierung"
        itemAdressierung.Size = New Size(520, 25)
        itemAdressierung.Text = "&Briefdruck (Adressierung)"
        ' 
        ' itemAdresseAlternativ
        ' 
        itemAdresseAlternativ.AppearanceItemCaption.Options.UseTextOptions = True
        itemAdresseAlternativ.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemAdresseAlternativ.Control = txtAdresseAlternativ
        itemAdresseAlternativ.Location = New Point(0, 175)
        itemAdresseAlternativ.Name = "itemAdresseAlternativ"
        itemAdresseAlternativ.Size = New Size(520, 80)
        itemAdresseAlternativ.Text = "Alternative Ad&resse"
        ' 
        ' itemArten
        ' 
        itemArten.AppearanceItemCaption.Options.UseTextOptions = True
        itemArten.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemArten.Control = txtArten
        itemArten.Location = New Point(0, 255)
        itemArten.Name = "itemArten"
        itemArten.Size = New Size(520, 80)
        itemArten.Text = "Ar&ten"
        ' 
        ' itemSoftware
        ' 
        itemSoftware.AppearanceItemCaption.Options.UseTextOptions = True
        itemSoftware.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemSoftware.Control = txtSoftware
        itemSoftware.Location = New Point(0, 335)
        itemSoftware.Name = "itemSoftware"
        itemSoftware.Size = New Size(520, 80)
        itemSoftware.Text = "Weitere In&formationen"
        ' 
        ' itemBeringungen
        ' 
        itemBeringungen.Control = txtBeringungen
        itemBeringungen.Location = New Point(0, 0)
        itemBeringungen.Name = "itemBeringungen"
        itemBeringungen.Size = New Size(520, 25)
        itemBeringungen.Text = "Anzahl &Beringungen"
        ' 
        ' itemWiederfunde
        ' 
        itemWiederfunde.Control = txtWiederfunde
        itemWiederfunde.Location = New Point(0, 25)
        itemWiederfunde.Name = "itemWiederfunde"
        itemWiederfunde.Size = New Size(520, 25)
        itemWiederfunde.Text = "Anzahl &Wiederfunde"
        ' 
        ' itemAnsprechberinger
        ' 
        itemAnsprechberinger.Control = txtAnsprechberinger
        itemAnsprechberinger.Location = New Point(0, 50)
        itemAnsprechberinger.Name = "itemAnsprechberinger"
        itemAnsprechberinger.Size = New Size(520, 25)
        itemAnsprechberinger.Text = "A&nsprechberinger"
        ' 
        ' itemBeringergemeinschaftAlt
        ' 
        itemBeringergemeinschaftAlt.AppearanceItemCaption.Options.UseTextOptions = True
        itemBeringergemeinschaftAlt.AppearanceItemCaption.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        itemBeringergemeinschaftAlt.Control = txtBeringergemeinschaft_OLD
        itemBeringergemeinschaftAlt.Location = New Point(0, 295)
        itemBeringergemeinschaftAlt.Name = "itemBeringergemeinschaftAlt"
        itemBeringergemeinschaftAlt.Size = New Size(520, 70)
        itemBeringergemeinschaftAlt.Text = "Beringergemeinschaft (veraltet)"
        ' 
        ' itemAnsprechberingerAlt
        ' 
        itemAnsprechberingerAlt.Control = txtAnsprechberinger_OLD
        itemAnsprechberingerAlt.Location = New Point(0, 365)
        itemAnsprechberingerAlt.Name = "itemAnsprechberingerAlt"
        itemAnsprechberingerAlt.Size = New Size(430, 25)
        itemAnsprechberingerAlt.Text = "Ansprechberinger (veraltet)"
        ' 
        ' itemBatBaseMitglieder
        ' 
        itemBatBaseMitglieder.Control = lstBatBaseMitglieder
        itemBatBaseMitglieder.Location = New Point(0, 0)
        itemBatBaseMitglieder.Name = "itemBatBaseMitglieder"
        itemBatBaseMitglieder.Size = New Size(518, 190)
        itemBatBaseMitglieder.TextVisible = False
        itemBatBaseMitglieder.MinSize = New Size(0, 80)
        itemBatBaseMitglieder.MaxSize = Size.Empty
        itemBatBaseMitglieder.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        ' 
        ' itemLizenzen
        ' 
        itemLizenzen.Control = GridGroupingControlLizenzen
        itemLizenzen.Location = New Point(0, 0)
        itemLizenzen.Name = "itemLizenzen"
        itemLizenzen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemLizenzen.Size = New Size(518, cEntwurfsbreiteLinks)
        itemLizenzen.TextVisible = False
        ' 
        ' itemGruppen
        ' 
        itemGruppen.Control = lstGruppe
        itemGruppen.Location = New Point(0, 0)
        itemGruppen.Name = "itemGruppen"
        itemGruppen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        itemGruppen.Size = New Size(518, cEntwurfsbreiteLinks)
        itemGruppen.TextVisible = False
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Speichern, Übernehmen oder Verwerfen der Änderung."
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
        FormFooter.Location = New Point(0, 686)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(cEntwurfsbreite, 38)
        FormFooter.TabIndex = 41
        ' 
        ' frmEditBeobachter
        ' 
        AccessibleDescription = "Dialog zum Bearbeiten eines Beobachters mit seinen BirdBase- und BatBase-Angaben."
        AccessibleName = "Beobachter bearbeiten"
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(cEntwurfsbreite, 724)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MinimizeBox = False
        Name = "frmEditBeobachter"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Beobachter bearbeiten"
        CType(itemLizenzen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBatBaseMitglieder, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGruppen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEMailOnlineAuskunft, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOnlineAuskunft, ComponentModel.ISupportInitialize).EndInit()
        CType(itemIsVisible, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGeburtsdatum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnsprechberingerAlt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeringergemeinschaftAlt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnsprechberinger, ComponentModel.ISupportInitialize).EndInit()
        CType(itemWiederfunde, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeringungen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSoftware, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAdresseAlternativ, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAdressierung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerweis, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMitteilung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAktivitaet, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeringerStatus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemCodeBeringer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemZentrale, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSynchronisation, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSprache, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPersonentyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEMail, ComponentModel.ISupportInitialize).EndInit()
        CType(itemMobiltelefon, ComponentModel.ISupportInitialize).EndInit()
        CType(itemFax, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTelefon, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLand, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRegion, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemPLZ, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStrasse, ComponentModel.ISupportInitialize).EndInit()
        CType(itemInstitution, ComponentModel.ISupportInitialize).EndInit()
        CType(itemNachname, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVorname, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAnrede, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBeobachter, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGUIDBeobachter, ComponentModel.ISupportInitialize).EndInit()
        CType(grpGruppen, ComponentModel.ISupportInitialize).EndInit()
        CType(grpLizenzen, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBatBaseMitglieder, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBatBase, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBirdBase, ComponentModel.ISupportInitialize).EndInit()
        CType(grpRechts, ComponentModel.ISupportInitialize).EndInit()
        CType(SplitterMitte, ComponentModel.ISupportInitialize).EndInit()
        CType(grpLinks, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(txteMailOnlineAuskunft, ComponentModel.ISupportInitialize).EndInit()
        CType(txtOnlineAuskunft, ComponentModel.ISupportInitialize).EndInit()
        CType(chkIsVisible.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGeburtsdatum.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnsprechberinger_OLD, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeringergemeinschaft_OLD, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnsprechberinger, ComponentModel.ISupportInitialize).EndInit()
        CType(txtWiederfunde, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeringungen, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSoftware, ComponentModel.ISupportInitialize).EndInit()
        CType(txtArten, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAdresseAlternativ, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAdressierung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtVerweis, ComponentModel.ISupportInitialize).EndInit()
        CType(txtMitteilung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAktivitaet, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeringerStatus, ComponentModel.ISupportInitialize).EndInit()
        CType(txtCodeBeringer, ComponentModel.ISupportInitialize).EndInit()
        CType(txtZentrale, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSynchronisation, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSprache, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPersonentyp, ComponentModel.ISupportInitialize).EndInit()
        CType(txteMail, ComponentModel.ISupportInitialize).EndInit()
        CType(txtMobiltelefon, ComponentModel.ISupportInitialize).EndInit()
        CType(txtFax, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTelefon, ComponentModel.ISupportInitialize).EndInit()
        CType(txtLand, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRegion, ComponentModel.ISupportInitialize).EndInit()
        CType(txtOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPLZ, ComponentModel.ISupportInitialize).EndInit()
        CType(txtStrasse, ComponentModel.ISupportInitialize).EndInit()
        CType(txtInstitution, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNachname, ComponentModel.ISupportInitialize).EndInit()
        CType(txtVorname, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAnrede, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBeobachter, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGUIDBeobachter, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
End Class
End Namespace
