Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditLiteratur
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        txtGUIDLiteratur = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        chkIsVisible = New DevExpress.XtraEditors.CheckEdit()
        txtTitel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtAutor = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtUntertitel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtDokumententyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtZeitschrift = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        txtJahrgang = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtJournal = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtHeft = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtSeiten = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtBandNr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtVerlag = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtDateiname = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        txtSignatur = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtSchlagwort = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtVermerk = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtVorhanden = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        chkGeprueft = New DevExpress.XtraEditors.CheckEdit()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        grpLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGUIDLiteratur = New DevExpress.XtraLayout.LayoutControlItem()
        itemIsVisible = New DevExpress.XtraLayout.LayoutControlItem()
        itemTitel = New DevExpress.XtraLayout.LayoutControlItem()
        itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        itemUntertitel = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        itemDokumententyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemZeitschrift = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahrgang = New DevExpress.XtraLayout.LayoutControlItem()
        itemJournal = New DevExpress.XtraLayout.LayoutControlItem()
        itemHeft = New DevExpress.XtraLayout.LayoutControlItem()
        spaceLinks = New DevExpress.XtraLayout.EmptySpaceItem()
        grpRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        itemSeiten = New DevExpress.XtraLayout.LayoutControlItem()
        itemBandNr = New DevExpress.XtraLayout.LayoutControlItem()
        itemVerlag = New DevExpress.XtraLayout.LayoutControlItem()
        itemDateiname = New DevExpress.XtraLayout.LayoutControlItem()
        itemSignatur = New DevExpress.XtraLayout.LayoutControlItem()
        itemSchlagwort = New DevExpress.XtraLayout.LayoutControlItem()
        itemVermerk = New DevExpress.XtraLayout.LayoutControlItem()
        itemVorhanden = New DevExpress.XtraLayout.LayoutControlItem()
        itemGeprueft = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRechts = New DevExpress.XtraLayout.EmptySpaceItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(LayoutMain, ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(txtGUIDLiteratur, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkIsVisible.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTitel, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAutor, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtUntertitel, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDokumententyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtZeitschrift, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtJahrgang, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtJournal, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtHeft, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSeiten, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBandNr, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVerlag, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDateiname, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSignatur, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSchlagwort, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVermerk, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtVorhanden, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkGeprueft.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpLinks, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGUIDLiteratur, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemIsVisible, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTitel, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAutor, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUntertitel, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDokumententyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemZeitschrift, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahrgang, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJournal, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHeft, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceLinks, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpRechts, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSeiten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBandNr, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVerlag, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDateiname, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSignatur, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSchlagwort, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVermerk, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemVorhanden, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGeprueft, ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRechts, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(txtGUIDLiteratur)
        LayoutMain.Controls.Add(chkIsVisible)
        LayoutMain.Controls.Add(txtTitel)
        LayoutMain.Controls.Add(txtAutor)
        LayoutMain.Controls.Add(txtUntertitel)
        LayoutMain.Controls.Add(txtJahr)
        LayoutMain.Controls.Add(txtDokumententyp)
        LayoutMain.Controls.Add(txtZeitschrift)
        LayoutMain.Controls.Add(txtJahrgang)
        LayoutMain.Controls.Add(txtJournal)
        LayoutMain.Controls.Add(txtHeft)
        LayoutMain.Controls.Add(txtSeiten)
        LayoutMain.Controls.Add(txtBandNr)
        LayoutMain.Controls.Add(txtVerlag)
        LayoutMain.Controls.Add(txtDateiname)
        LayoutMain.Controls.Add(txtSignatur)
        LayoutMain.Controls.Add(txtSchlagwort)
        LayoutMain.Controls.Add(txtVermerk)
        LayoutMain.Controls.Add(txtVorhanden)
        LayoutMain.Controls.Add(chkGeprueft)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(834, 312)
        LayoutMain.TabIndex = 0
        LayoutMain.Text = "LayoutMain"
        ' 
        ' txtGUIDLiteratur
        ' 
        txtGUIDLiteratur.AccessibleDescription = "Kennung der Literaturquelle. Sie wird vergeben und kann nicht geändert werden."
        txtGUIDLiteratur.AccessibleName = "GUID-Literatur"
        txtGUIDLiteratur.IsReadOnly = True
        txtGUIDLiteratur.Location = New Point(122, 40)
        txtGUIDLiteratur.MaxLength = 32767
        txtGUIDLiteratur.Name = "txtGUIDLiteratur"
        txtGUIDLiteratur.Size = New Size(200, 21)
        txtGUIDLiteratur.TabIndex = 0
        ' 
        ' chkIsVisible
        ' 
        chkIsVisible.AccessibleDescription = "Steuert, ob die Literaturquelle in Auswahllisten erscheint."
        chkIsVisible.AccessibleName = "Sichtbar"
        chkIsVisible.Location = New Point(326, 40)
        chkIsVisible.Name = "chkIsVisible"
        chkIsVisible.Properties.Caption = "S&ichtbar"
        chkIsVisible.Size = New Size(86, 20)
        chkIsVisible.TabIndex = 1
        ' 
        ' txtTitel
        ' 
        txtTitel.AccessibleDescription = "Titel der Literaturquelle."
        txtTitel.AccessibleName = "Titel"
        txtTitel.Location = New Point(122, 65)
        txtTitel.MaxLength = 32767
        txtTitel.Name = "txtTitel"
        txtTitel.Size = New Size(290, 21)
        txtTitel.TabIndex = 2
        ' 
        ' txtAutor
        ' 
        txtAutor.AccessibleDescription = "Verfasser der Literaturquelle. Freie Eingabe möglich."
        txtAutor.AccessibleName = "Autor(en)"
        txtAutor.Location = New Point(122, 90)
        txtAutor.Name = "txtAutor"
        txtAutor.Size = New Size(290, 21)
        txtAutor.TabIndex = 3
        ' 
        ' txtUntertitel
        ' 
        txtUntertitel.AccessibleDescription = "Untertitel der Literaturquelle."
        txtUntertitel.AccessibleName = "Untertitel"
        txtUntertitel.Location = New Point(122, 115)
        txtUntertitel.MaxLength = 32767
        txtUntertitel.Name = "txtUntertitel"
        txtUntertitel.Size = New Size(290, 21)
        txtUntertitel.TabIndex = 4
        ' 
        ' txtJahr
        ' 
        txtJahr.AccessibleDescription = "Erscheinungsjahr der Literaturquelle."
        txtJahr.AccessibleName = "Jahr"
        txtJahr.Location = New Point(122, 140)
        txtJahr.MaxLength = 32767
        txtJahr.Name = "txtJahr"
        txtJahr.Size = New Size(290, 21)
        txtJahr.TabIndex = 5
        ' 
        ' txtDokumententyp
        ' 
        txtDokumententyp.AccessibleDescription = "Art des Dokuments. Freie Eingabe möglich."
        txtDokumententyp.AccessibleName = "Dokumententyp"
        txtDokumententyp.Location = New Point(122, 165)
        txtDokumententyp.Name = "txtDokumententyp"
        txtDokumententyp.Size = New Size(290, 21)
        txtDokumententyp.TabIndex = 6
        ' 
        ' txtZeitschrift
        ' 
        txtZeitschrift.AccessibleDescription = "Zeitschrift, in der die Quelle erschienen ist. Freie Eingabe möglich."
        txtZeitschrift.AccessibleName = "Zeitschrift"
        txtZeitschrift.Location = New Point(122, 190)
        txtZeitschrift.Name = "txtZeitschrift"
        txtZeitschrift.Size = New Size(290, 21)
        txtZeitschrift.TabIndex = 7
        ' 
        ' txtJahrgang
        ' 
        txtJahrgang.AccessibleDescription = "Jahrgang der Zeitschrift."
        txtJahrgang.AccessibleName = "Jahrgang"
        txtJahrgang.Location = New Point(122, 215)
        txtJahrgang.MaxLength = 255
        txtJahrgang.Name = "txtJahrgang"
        txtJahrgang.Size = New Size(290, 21)
        txtJahrgang.TabIndex = 8
        ' 
        ' txtJournal
        ' 
        txtJournal.AccessibleDescription = "Journal, in dem die Quelle erschienen ist."
        txtJournal.AccessibleName = "Journal"
        txtJournal.Location = New Point(122, 240)
        txtJournal.MaxLength = 255
        txtJournal.Name = "txtJournal"
        txtJournal.Size = New Size(290, 21)
        txtJournal.TabIndex = 9
        ' 
        ' txtHeft
        ' 
        txtHeft.AccessibleDescription = "Heftnummer der Zeitschrift."
        txtHeft.AccessibleName = "Heft"
        txtHeft.Location = New Point(122, 265)
        txtHeft.MaxLength = 255
        txtHeft.Name = "txtHeft"
        txtHeft.Size = New Size(290, 21)
        txtHeft.TabIndex = 10
        ' 
        ' txtSeiten
        ' 
        txtSeiten.AccessibleDescription = "Seitenangabe der Literaturquelle."
        txtSeiten.AccessibleName = "Seiten"
        txtSeiten.Location = New Point(544, 40)
        txtSeiten.MaxLength = 255
        txtSeiten.Name = "txtSeiten"
        txtSeiten.Size = New Size(278, 21)
        txtSeiten.TabIndex = 11
        ' 
        ' txtBandNr
        ' 
        txtBandNr.AccessibleDescription = "Bandnummer der Literaturquelle."
        txtBandNr.AccessibleName = "Band"
        txtBandNr.Location = New Point(544, 65)
        txtBandNr.MaxLength = 255
        txtBandNr.Name = "txtBandNr"
        txtBandNr.Size = New Size(278, 21)
        txtBandNr.TabIndex = 12
        ' 
        ' txtVerlag
        ' 
        txtVerlag.AccessibleDescription = "Verlag der Literaturquelle."
        txtVerlag.AccessibleName = "Verlag"
        txtVerlag.Location = New Point(544, 90)
        txtVerlag.MaxLength = 255
        txtVerlag.Name = "txtVerlag"
        txtVerlag.Size = New Size(278, 21)
        txtVerlag.TabIndex = 13
        ' 
        ' txtDateiname
        ' 
        txtDateiname.AccessibleDescription = "Datei zur Literaturquelle. Die Schaltfläche öffnet die Dateiauswahl."
        txtDateiname.AccessibleName = "Dateiname"
        txtDateiname.ButtonToolTip = "Datei auswählen"
        txtDateiname.Location = New Point(544, 115)
        txtDateiname.Name = "txtDateiname"
        txtDateiname.Size = New Size(278, 21)
        txtDateiname.TabIndex = 14
        ' 
        ' txtSignatur
        ' 
        txtSignatur.AccessibleDescription = "Signatur, unter der die Quelle abgelegt ist."
        txtSignatur.AccessibleName = "Signatur"
        txtSignatur.Location = New Point(544, 140)
        txtSignatur.MaxLength = 255
        txtSignatur.Name = "txtSignatur"
        txtSignatur.Size = New Size(278, 21)
        txtSignatur.TabIndex = 15
        ' 
        ' txtSchlagwort
        ' 
        txtSchlagwort.AccessibleDescription = "Schlagwort zur Literaturquelle."
        txtSchlagwort.AccessibleName = "Schlagwort"
        txtSchlagwort.Location = New Point(544, 165)
        txtSchlagwort.MaxLength = 32767
        txtSchlagwort.Name = "txtSchlagwort"
        txtSchlagwort.Size = New Size(278, 21)
        txtSchlagwort.TabIndex = 16
        ' 
        ' txtVermerk
        ' 
        txtVermerk.AccessibleDescription = "Freier Vermerk zur Literaturquelle."
        txtVermerk.AccessibleName = "Vermerk"
        txtVermerk.Location = New Point(544, 190)
        txtVermerk.MaxLength = 255
        txtVermerk.Name = "txtVermerk"
        txtVermerk.Size = New Size(278, 21)
        txtVermerk.TabIndex = 17
        ' 
        ' txtVorhanden
        ' 
        txtVorhanden.AccessibleDescription = "In welcher Form die Quelle vorliegt. Freie Eingabe möglich."
        txtVorhanden.AccessibleName = "Vorhanden"
        txtVorhanden.Location = New Point(544, 215)
        txtVorhanden.Name = "txtVorhanden"
        txtVorhanden.Size = New Size(278, 21)
        txtVorhanden.TabIndex = 18
        ' 
        ' chkGeprueft
        ' 
        chkGeprueft.AccessibleDescription = "Kennzeichnet, daß das Zitat am Original geprüft wurde."
        chkGeprueft.AccessibleName = "Zitat geprüft am Original"
        chkGeprueft.Location = New Point(544, 240)
        chkGeprueft.Name = "chkGeprueft"
        chkGeprueft.Properties.Caption = "Zitat geprü&ft am Original"
        chkGeprueft.Size = New Size(278, 20)
        chkGeprueft.TabIndex = 19
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Root.GroupStyle = DevExpress.Utils.GroupStyle.Card
        Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpLinks, grpRechts})
        Root.Name = "Root"
        Root.Size = New Size(834, 312)
        Root.Text = "Literaturquelle"
        Root.TextVisible = True
        ' 
        ' grpLinks
        ' 
        grpLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGUIDLiteratur, itemIsVisible, itemTitel, itemAutor, itemUntertitel, itemJahr, itemDokumententyp, itemZeitschrift, itemJahrgang, itemJournal, itemHeft, spaceLinks})
        grpLinks.Location = New Point(0, 0)
        grpLinks.Name = "grpLinks"
        grpLinks.Size = New Size(407, 272)
        grpLinks.TextVisible = False
        ' 
        ' itemGUIDLiteratur
        ' 
        itemGUIDLiteratur.Control = txtGUIDLiteratur
        itemGUIDLiteratur.Location = New Point(0, 0)
        itemGUIDLiteratur.Name = "itemGUIDLiteratur"
        itemGUIDLiteratur.Size = New Size(314, 25)
        itemGUIDLiteratur.Text = "&GUID-Literatur"
        ' 
        ' itemIsVisible
        ' 
        itemIsVisible.Control = chkIsVisible
        itemIsVisible.Location = New Point(314, 0)
        itemIsVisible.Name = "itemIsVisible"
        itemIsVisible.Size = New Size(90, 25)
        itemIsVisible.TextVisible = False
        ' 
        ' itemTitel
        ' 
        itemTitel.Control = txtTitel
        itemTitel.Location = New Point(0, 25)
        itemTitel.Name = "itemTitel"
        itemTitel.Size = New Size(404, 25)
        itemTitel.Text = "&Titel"
        ' 
        ' itemAutor
        ' 
        itemAutor.Control = txtAutor
        itemAutor.Location = New Point(0, 50)
        itemAutor.Name = "itemAutor"
        itemAutor.Size = New Size(404, 25)
        itemAutor.Text = "&Autor(en)"
        ' 
        ' itemUntertitel
        ' 
        itemUntertitel.Control = txtUntertitel
        itemUntertitel.Location = New Point(0, 75)
        itemUntertitel.Name = "itemUntertitel"
        itemUntertitel.Size = New Size(404, 25)
        itemUntertitel.Text = "&Untertitel"
        ' 
        ' itemJahr
        ' 
        itemJahr.Control = txtJahr
        itemJahr.Location = New Point(0, 100)
        itemJahr.Name = "itemJahr"
        itemJahr.Size = New Size(404, 25)
        itemJahr.Text = "&Jahr"
        ' 
        ' itemDokumententyp
        ' 
        itemDokumententyp.Control = txtDokumententyp
        itemDokumententyp.Location = New Point(0, 125)
        itemDokumententyp.Name = "itemDokumententyp"
        itemDokumententyp.Size = New Size(404, 25)
        itemDokumententyp.Text = "&Dokumententyp"
        ' 
        ' itemZeitschrift
        ' 
        itemZeitschrift.Control = txtZeitschrift
        itemZeitschrift.Location = New Point(0, 150)
        itemZeitschrift.Name = "itemZeitschrift"
        itemZeitschrift.Size = New Size(404, 25)
        itemZeitschrift.Text = "&Zeitschrift"
        ' 
        ' itemJahrgang
        ' 
        itemJahrgang.Control = txtJahrgang
        itemJahrgang.Location = New Point(0, 175)
        itemJahrgang.Name = "itemJahrgang"
        itemJahrgang.Size = New Size(404, 25)
        itemJahrgang.Text = "Jah&rgang"
        ' 
        ' itemJournal
        ' 
        itemJournal.Control = txtJournal
        itemJournal.Location = New Point(0, 200)
        itemJournal.Name = "itemJournal"
        itemJournal.Size = New Size(404, 25)
        itemJournal.Text = "Journa&l"
        ' 
        ' itemHeft
        ' 
        itemHeft.Control = txtHeft
        itemHeft.Location = New Point(0, 225)
        itemHeft.Name = "itemHeft"
        itemHeft.Size = New Size(404, 25)
        itemHeft.Text = "&Heft"
        ' 
        ' spaceLinks
        ' 
        spaceLinks.AllowHotTrack = False
        spaceLinks.Location = New Point(0, 250)
        spaceLinks.Name = "spaceLinks"
        spaceLinks.Size = New Size(404, 22)
        ' 
        ' grpRechts
        ' 
        grpRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSeiten, itemBandNr, itemVerlag, itemDateiname, itemSignatur, itemSchlagwort, itemVermerk, itemVorhanden, itemGeprueft, spaceRechts})
        grpRechts.Location = New Point(407, 0)
        grpRechts.Name = "grpRechts"
        grpRechts.Size = New Size(407, 272)
        grpRechts.TextVisible = False
        ' 
        ' itemSeiten
        ' 
        itemSeiten.Control = txtSeiten
        itemSeiten.Location = New Point(0, 0)
        itemSeiten.Name = "itemSeiten"
        itemSeiten.Size = New Size(404, 25)
        itemSeiten.Text = "&Seiten"
        ' 
        ' itemBandNr
        ' 
        itemBandNr.Control = txtBandNr
        itemBandNr.Location = New Point(0, 25)
        itemBandNr.Name = "itemBandNr"
        itemBandNr.Size = New Size(404, 25)
        itemBandNr.Text = "&Band"
        ' 
        ' itemVerlag
        ' 
        itemVerlag.Control = txtVerlag
        itemVerlag.Location = New Point(0, 50)
        itemVerlag.Name = "itemVerlag"
        itemVerlag.Size = New Size(404, 25)
        itemVerlag.Text = "&Verlag"
        ' 
        ' itemDateiname
        ' 
        itemDateiname.Control = txtDateiname
        itemDateiname.Location = New Point(0, 75)
        itemDateiname.Name = "itemDateiname"
        itemDateiname.Size = New Size(404, 25)
        itemDateiname.Text = "Datei&name"
        ' 
        ' itemSignatur
        ' 
        itemSignatur.Control = txtSignatur
        itemSignatur.Location = New Point(0, 100)
        itemSignatur.Name = "itemSignatur"
        itemSignatur.Size = New Size(404, 25)
        itemSignatur.Text = "Signatur"
        ' 
        ' itemSchlagwort
        ' 
        itemSchlagwort.Control = txtSchlagwort
        itemSchlagwort.Location = New Point(0, 125)
        itemSchlagwort.Name = "itemSchlagwort"
        itemSchlagwort.Size = New Size(404, 25)
        itemSchlagwort.Text = "S&chlagwort"
        ' 
        ' itemVermerk
        ' 
        itemVermerk.Control = txtVermerk
        itemVermerk.Location = New Point(0, 150)
        itemVermerk.Name = "itemVermerk"
        itemVermerk.Size = New Size(404, 25)
        itemVermerk.Text = "Ver&merk"
        ' 
        ' itemVorhanden
        ' 
        itemVorhanden.Control = txtVorhanden
        itemVorhanden.Location = New Point(0, 175)
        itemVorhanden.Name = "itemVorhanden"
        itemVorhanden.Size = New Size(404, 25)
        itemVorhanden.Text = "V&orhanden"
        ' 
        ' itemGeprueft
        ' 
        itemGeprueft.Control = chkGeprueft
        itemGeprueft.Location = New Point(0, 200)
        itemGeprueft.Name = "itemGeprueft"
        itemGeprueft.Size = New Size(404, 24)
        itemGeprueft.Text = " "
        ' 
        ' spaceRechts
        ' 
        spaceRechts.AllowHotTrack = False
        spaceRechts.Location = New Point(0, 224)
        spaceRechts.Name = "spaceRechts"
        spaceRechts.Size = New Size(404, 48)
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Schaltflächen zum Übernehmen oder Verwerfen der Literaturquelle."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 312)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&OK"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(834, 38)
        FormFooter.TabIndex = 1
        ' 
        ' frmEditLiteratur
        ' 
        AccessibleDescription = "Dialog zum Anlegen und Bearbeiten einer Literaturquelle."
        AccessibleName = "Literatur bearbeiten"
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(834, 350)
        Controls.Add(LayoutMain)
        Controls.Add(FormFooter)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmEditLiteratur"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Literaturquelle bearbeiten"
        CType(spaceRechts, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGeprueft, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVorhanden, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVermerk, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSchlagwort, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSignatur, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDateiname, ComponentModel.ISupportInitialize).EndInit()
        CType(itemVerlag, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBandNr, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSeiten, ComponentModel.ISupportInitialize).EndInit()
        CType(grpRechts, ComponentModel.ISupportInitialize).EndInit()
        CType(spaceLinks, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHeft, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJournal, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahrgang, ComponentModel.ISupportInitialize).EndInit()
        CType(itemZeitschrift, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDokumententyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUntertitel, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAutor, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTitel, ComponentModel.ISupportInitialize).EndInit()
        CType(itemIsVisible, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGUIDLiteratur, ComponentModel.ISupportInitialize).EndInit()
        CType(grpLinks, ComponentModel.ISupportInitialize).EndInit()
        CType(Root, ComponentModel.ISupportInitialize).EndInit()
        CType(chkGeprueft.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtVorhanden, ComponentModel.ISupportInitialize).EndInit()
        CType(txtVermerk, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSchlagwort, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSignatur, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDateiname, ComponentModel.ISupportInitialize).EndInit()
        CType(txtVerlag, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBandNr, ComponentModel.ISupportInitialize).EndInit()
        CType(txtSeiten, ComponentModel.ISupportInitialize).EndInit()
        CType(txtHeft, ComponentModel.ISupportInitialize).EndInit()
        CType(txtJournal, ComponentModel.ISupportInitialize).EndInit()
        CType(txtJahrgang, ComponentModel.ISupportInitialize).EndInit()
        CType(txtZeitschrift, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDokumententyp, ComponentModel.ISupportInitialize).EndInit()
        CType(txtJahr, ComponentModel.ISupportInitialize).EndInit()
        CType(txtUntertitel, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAutor, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTitel, ComponentModel.ISupportInitialize).EndInit()
        CType(chkIsVisible.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtGUIDLiteratur, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutMain, ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents grpLinks As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpRechts As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtGUIDLiteratur As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemGUIDLiteratur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkIsVisible As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemIsVisible As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtTitel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemTitel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAutor As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAutor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUntertitel As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUntertitel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDokumententyp As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemDokumententyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtZeitschrift As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemZeitschrift As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtJahrgang As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemJahrgang As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtJournal As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemJournal As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHeft As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemHeft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceLinks As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents txtSeiten As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSeiten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBandNr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemBandNr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVerlag As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemVerlag As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtDateiname As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents itemDateiname As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSignatur As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSignatur As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtSchlagwort As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemSchlagwort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVermerk As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemVermerk As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtVorhanden As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVorhanden As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents chkGeprueft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents itemGeprueft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRechts As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
