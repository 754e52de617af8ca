Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraLayout

Namespace BatBase.DevEx
    Partial Public Class ctlBatBase
        Inherits NORNERIO.Standard.Controls.DevEx.ctlBase

        'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        <System.Diagnostics.DebuggerStepThrough()>
        Private Sub InitializeComponent()
            components = New Container()
            SplitterMain = New SplitContainerControl()
            LayoutMain = New LayoutControl()
            txtRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            txtBeringer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtOrt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtBeringungsdatum = New DateEdit()
            txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            cboGeschlecht = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            txtAlter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtReproduktion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtQuartier = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtHabitat = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtBiotop = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtZustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
            txtMasse = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtUnterarmlaenge = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtLange5Finger = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
            txtArtDeutsch = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtArtWissenschaftlich = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtGeburtsdatum = New NORNERIO.Standard.Controls.DevEx.EingabeText()
            txtKarteGesendet = New NORNERIO.Standard.Controls.DevEx.Eingabe()
            lstAlteRingnummern = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
            GridGroupingControl = New NORNERIO.Standard.Controls.DevEx.GridEx()
            CtlBatBaseDetails = New ctlBatBaseDetails()
            Root = New LayoutControlGroup()
            grpOben = New LayoutControlGroup()
            grpAllgemein = New LayoutControlGroup()
            itemRingnummer = New LayoutControlItem()
            itemBeringer = New LayoutControlItem()
            itemOrt = New LayoutControlItem()
            itemBeringungsdatum = New LayoutControlItem()
            itemArt = New LayoutControlItem()
            itemGeschlecht = New LayoutControlItem()
            itemAlter = New LayoutControlItem()
            itemReproduktion = New LayoutControlItem()
            itemQuartier = New LayoutControlItem()
            spaceAllgemein = New EmptySpaceItem()
            grpWeitere = New LayoutControlGroup()
            itemHabitat = New LayoutControlItem()
            itemBiotop = New LayoutControlItem()
            itemZustand = New LayoutControlItem()
            itemMasse = New LayoutControlItem()
            itemUnterarmlaenge = New LayoutControlItem()
            itemLange5Finger = New LayoutControlItem()
            itemBemerkung = New LayoutControlItem()
            grpSonstige = New LayoutControlGroup()
            itemArtDeutsch = New LayoutControlItem()
            itemArtWissenschaftlich = New LayoutControlItem()
            itemGeburtsdatum = New LayoutControlItem()
            itemKarteGesendet = New LayoutControlItem()
            itemAlteRingnummern = New LayoutControlItem()
            splitterOben = New SplitterItem()
            grpWiederfunde = New LayoutControlGroup()
            itemGrid = New LayoutControlItem()
            DirectCast(SplitterMain, ISupportInitialize).BeginInit()
            SplitterMain.SuspendLayout()
            DirectCast(LayoutMain, ISupportInitialize).BeginInit()
            LayoutMain.SuspendLayout()
            DirectCast(txtRingnummer, ISupportInitialize).BeginInit()
            DirectCast(txtBeringer, ISupportInitialize).BeginInit()
            DirectCast(txtOrt, ISupportInitialize).BeginInit()
            DirectCast(txtBeringungsdatum.Properties, ISupportInitialize).BeginInit()
            DirectCast(txtBeringungsdatum.Properties.CalendarTimeProperties, ISupportInitialize).BeginInit()
            DirectCast(txtArt, ISupportInitialize).BeginInit()
            DirectCast(cboGeschlecht, ISupportInitialize).BeginInit()
            DirectCast(txtAlter, ISupportInitialize).BeginInit()
            DirectCast(txtReproduktion, ISupportInitialize).BeginInit()
            DirectCast(txtQuartier, ISupportInitialize).BeginInit()
            DirectCast(txtHabitat, ISupportInitialize).BeginInit()
            DirectCast(txtBiotop, ISupportInitialize).BeginInit()
            DirectCast(txtZustand, ISupportInitialize).BeginInit()
            DirectCast(txtMasse, ISupportInitialize).BeginInit()
            DirectCast(txtUnterarmlaenge, ISupportInitialize).BeginInit()
            DirectCast(txtLange5Finger, ISupportInitialize).BeginInit()
            DirectCast(txtBemerkung, ISupportInitialize).BeginInit()
            DirectCast(txtArtDeutsch, ISupportInitialize).BeginInit()
            DirectCast(txtArtWissenschaftlich, ISupportInitialize).BeginInit()
            DirectCast(txtGeburtsdatum, ISupportInitialize).BeginInit()
            DirectCast(txtKarteGesendet, ISupportInitialize).BeginInit()
            DirectCast(GridGroupingControl, ISupportInitialize).BeginInit()
            DirectCast(Root, ISupportInitialize).BeginInit()
            DirectCast(grpOben, ISupportInitialize).BeginInit()
            DirectCast(grpAllgemein, ISupportInitialize).BeginInit()
            DirectCast(itemRingnummer, ISupportInitialize).BeginInit()
            DirectCast(itemBeringer, ISupportInitialize).BeginInit()
            DirectCast(itemOrt, ISupportInitialize).BeginInit()
            DirectCast(itemBeringungsdatum, ISupportInitialize).BeginInit()
            DirectCast(itemArt, ISupportInitialize).BeginInit()
            DirectCast(itemGeschlecht, ISupportInitialize).BeginInit()
            DirectCast(itemAlter, ISupportInitialize).BeginInit()
            DirectCast(itemReproduktion, ISupportInitialize).BeginInit()
            DirectCast(itemQuartier, ISupportInitialize).BeginInit()
            DirectCast(spaceAllgemein, ISupportInitialize).BeginInit()
            DirectCast(grpWeitere, ISupportInitialize).BeginInit()
            DirectCast(itemHabitat, ISupportInitialize).BeginInit()
            DirectCast(itemBiotop, ISupportInitialize).BeginInit()
            DirectCast(itemZustand, ISupportInitialize).BeginInit()
            DirectCast(itemMasse, ISupportInitialize).BeginInit()
            DirectCast(itemUnterarmlaenge, ISupportInitialize).BeginInit()
            DirectCast(itemLange5Finger, ISupportInitialize).BeginInit()
            DirectCast(itemBemerkung, ISupportInitialize).BeginInit()
            DirectCast(grpSonstige, ISupportInitialize).BeginInit()
            DirectCast(itemArtDeutsch, ISupportInitialize).BeginInit()
            DirectCast(itemArtWissenschaftlich, ISupportInitialize).BeginInit()
            DirectCast(itemGeburtsdatum, ISupportInitialize).BeginInit()
            DirectCast(itemKarteGesendet, ISupportInitialize).BeginInit()
            DirectCast(itemAlteRingnummern, ISupportInitialize).BeginInit()
            DirectCast(splitterOben, ISupportInitialize).BeginInit()
            DirectCast(grpWiederfunde, ISupportInitialize).BeginInit()
            DirectCast(itemGrid, ISupportInitialize).BeginInit()
            SuspendLayout()
            ' 
            ' SplitterMain
            ' 
            SplitterMain.Dock = DockStyle.Fill
            SplitterMain.FixedPanel = SplitFixedPanel.Panel2
            SplitterMain.Horizontal = True
            SplitterMain.Location = New Point(0, 0)
            SplitterMain.Name = "SplitterMain"
            ' 
            ' SplitterMain.Panel1
            ' 
            SplitterMain.Panel1.Controls.Add(LayoutMain)
            SplitterMain.Panel1.Text = "Panel1"
            ' 
            ' SplitterMain.Panel2
            ' 
            SplitterMain.Panel2.Controls.Add(CtlBatBaseDetails)
            SplitterMain.Panel2.Text = "Panel2"
            SplitterMain.Size = New Size(1080, 588)
            SplitterMain.SplitterPosition = 325
            SplitterMain.TabIndex = 0
            ' 
            ' LayoutMain
            ' 
            LayoutMain.Controls.Add(txtRingnummer)
            LayoutMain.Controls.Add(txtBeringer)
            LayoutMain.Controls.Add(txtOrt)
            LayoutMain.Controls.Add(txtBeringungsdatum)
            LayoutMain.Controls.Add(txtArt)
            LayoutMain.Controls.Add(cboGeschlecht)
            LayoutMain.Controls.Add(txtAlter)
            LayoutMain.Controls.Add(txtReproduktion)
            LayoutMain.Controls.Add(txtQuartier)
            LayoutMain.Controls.Add(txtHabitat)
            LayoutMain.Controls.Add(txtBiotop)
            LayoutMain.Controls.Add(txtZustand)
            LayoutMain.Controls.Add(txtMasse)
            LayoutMain.Controls.Add(txtUnterarmlaenge)
            LayoutMain.Controls.Add(txtLange5Finger)
            LayoutMain.Controls.Add(txtBemerkung)
            LayoutMain.Controls.Add(txtArtDeutsch)
            LayoutMain.Controls.Add(txtArtWissenschaftlich)
            LayoutMain.Controls.Add(txtGeburtsdatum)
            LayoutMain.Controls.Add(txtKarteGesendet)
            LayoutMain.Controls.Add(lstAlteRingnummern)
            LayoutMain.Controls.Add(GridGroupingControl)
            LayoutMain.Dock = DockStyle.Fill
            LayoutMain.Location = New Point(0, 0)
            LayoutMain.Name = "LayoutMain"
            LayoutMain.Root = Root
            LayoutMain.Size = New Size(745, 588)
            LayoutMain.TabIndex = 0
            LayoutMain.Text = "LayoutMain"
            ' 
            ' txtRingnummer
            ' 
            txtRingnummer.AccessibleDescription = "Nummer des Rings. Die Schaltfläche im Feld prüft sie gegen die Datenbank."
            txtRingnummer.AccessibleName = "Ringnummer"
            txtRingnummer.ButtonToolTip = "Ringnummer prüfen"
            txtRingnummer.IsButtonVisible = True
            txtRingnummer.Location = New Point(140, 32)
            txtRingnummer.MaxLength = 255
            txtRingnummer.Name = "txtRingnummer"
            txtRingnummer.SelectOnFocus = True
            txtRingnummer.Size = New Size(140, 22)
            txtRingnummer.TabIndex = 0
            txtRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.TextWithButton
            txtRingnummer.Value = ""
            ' 
            ' itemRingnummer
            ' 
            itemRingnummer.Control = txtRingnummer
            itemRingnummer.Location = New Point(0, 0)
            itemRingnummer.Name = "itemRingnummer"
            itemRingnummer.Size = New Size(268, 26)
            itemRingnummer.Text = "&Ringnummer"
            ' 
            ' txtBeringer
            ' 
            txtBeringer.AccessibleDescription = "Person, die das Tier beringt hat."
            txtBeringer.AccessibleName = "Beringer"
            txtBeringer.IsResetTextOnValidate = True
            txtBeringer.Location = New Point(140, 58)
            txtBeringer.Name = "txtBeringer"
            txtBeringer.SearchInText = True
            txtBeringer.Size = New Size(140, 22)
            txtBeringer.TabIndex = 1
            txtBeringer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.PlaceHolder
            ' 
            ' itemBeringer
            ' 
            itemBeringer.Control = txtBeringer
            itemBeringer.Location = New Point(0, 26)
            itemBeringer.Name = "itemBeringer"
            itemBeringer.Size = New Size(268, 26)
            itemBeringer.Text = "&Beringer"
            ' 
            ' txtOrt
            ' 
            txtOrt.AccessibleDescription = "Ort, an dem das Tier beringt wurde."
            txtOrt.AccessibleName = "Beringungsort"
            txtOrt.IsResetTextOnValidate = True
            txtOrt.Location = New Point(140, 84)
            txtOrt.Name = "txtOrt"
            txtOrt.SearchInText = True
            txtOrt.Size = New Size(140, 22)
            txtOrt.TabIndex = 2
            txtOrt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.PlaceHolder
            ' 
            ' itemOrt
            ' 
            itemOrt.Control = txtOrt
            itemOrt.Location = New Point(0, 52)
            itemOrt.Name = "itemOrt"
            itemOrt.Size = New Size(268, 26)
            itemOrt.Text = "Beringungs&ort"
            ' 
            ' txtBeringungsdatum
            ' 
            txtBeringungsdatum.AccessibleDescription = "Tag, an dem das Tier beringt wurde."
            txtBeringungsdatum.AccessibleName = "Beringungsdatum"
            txtBeringungsdatum.EditValue = Nothing
            txtBeringungsdatum.Location = New Point(140, 110)
            txtBeringungsdatum.Name = "txtBeringungsdatum"
            txtBeringungsdatum.Properties.Buttons.AddRange(New EditorButton() {New EditorButton(ButtonPredefines.Combo)})
            txtBeringungsdatum.Properties.CalendarView = CalendarView.Classic
            txtBeringungsdatum.Properties.Mask.EditMask = "dd.MM.yyyy"
            txtBeringungsdatum.Properties.Mask.MaskType = MaskType.DateTime
            txtBeringungsdatum.Properties.Mask.UseMaskAsDisplayFormat = True
            txtBeringungsdatum.Properties.NullText = ""
            txtBeringungsdatum.Properties.ShowClear = True
            txtBeringungsdatum.Properties.ShowToday = True
            txtBeringungsdatum.Size = New Size(140, 22)
            txtBeringungsdatum.TabIndex = 3
            ' 
            ' itemBeringungsdatum
            ' 
            itemBeringungsdatum.Control = txtBeringungsdatum
            itemBeringungsdatum.Location = New Point(0, 78)
            itemBeringungsdatum.Name = "itemBeringungsdatum"
            itemBeringungsdatum.Size = New Size(268, 26)
            itemBeringungsdatum.Text = "Beringungs&datum"
            ' 
            ' txtArt
            ' 
            txtArt.AccessibleDescription = "Art der beringten Fledermaus."
            txtArt.AccessibleName = "Fledermausart"
            txtArt.IsResetTextOnValidate = True
            txtArt.Location = New Point(140, 136)
            txtArt.Name = "txtArt"
            txtArt.SearchInText = True
            txtArt.Size = New Size(140, 22)
            txtArt.TabIndex = 4
            txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemArt
            ' 
            itemArt.Control = txtArt
            itemArt.Location = New Point(0, 104)
            itemArt.Name = "itemArt"
            itemArt.Size = New Size(268, 26)
            itemArt.Text = "&Fledermausart"
            ' 
            ' cboGeschlecht
            ' 
            cboGeschlecht.AccessibleDescription = "Geschlecht des Tieres."
            cboGeschlecht.AccessibleName = "Geschlecht"
            cboGeschlecht.Location = New Point(140, 162)
            cboGeschlecht.Name = "cboGeschlecht"
            cboGeschlecht.SelectOnFocus = True
            cboGeschlecht.MaxLength = 0
            cboGeschlecht.Size = New Size(140, 22)
            cboGeschlecht.TabIndex = 5
            cboGeschlecht.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
            cboGeschlecht.Value = ""
            ' 
            ' itemGeschlecht
            ' 
            itemGeschlecht.Control = cboGeschlecht
            itemGeschlecht.Location = New Point(0, 130)
            itemGeschlecht.Name = "itemGeschlecht"
            itemGeschlecht.Size = New Size(268, 26)
            itemGeschlecht.Text = "&Geschlecht"
            ' 
            ' txtAlter
            ' 
            txtAlter.AccessibleDescription = "Altersklasse des Tieres."
            txtAlter.AccessibleName = "Alter"
            txtAlter.IsResetTextOnValidate = True
            txtAlter.Location = New Point(140, 188)
            txtAlter.Name = "txtAlter"
            txtAlter.SearchInText = True
            txtAlter.Size = New Size(140, 22)
            txtAlter.TabIndex = 6
            txtAlter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemAlter
            ' 
            itemAlter.Control = txtAlter
            itemAlter.Location = New Point(0, 156)
            itemAlter.Name = "itemAlter"
            itemAlter.Size = New Size(268, 26)
            itemAlter.Text = "A&lter"
            ' 
            ' txtReproduktion
            ' 
            txtReproduktion.AccessibleDescription = "Reproduktionszustand des Tieres."
            txtReproduktion.AccessibleName = "Reproduktion"
            txtReproduktion.IsResetTextOnValidate = True
            txtReproduktion.Location = New Point(140, 214)
            txtReproduktion.Name = "txtReproduktion"
            txtReproduktion.SearchInText = True
            txtReproduktion.Size = New Size(140, 22)
            txtReproduktion.TabIndex = 7
            txtReproduktion.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemReproduktion
            ' 
            itemReproduktion.Control = txtReproduktion
            itemReproduktion.Location = New Point(0, 182)
            itemReproduktion.Name = "itemReproduktion"
            itemReproduktion.Size = New Size(268, 26)
            itemReproduktion.Text = "Re&produktion"
            ' 
            ' txtQuartier
            ' 
            txtQuartier.AccessibleDescription = "Art des Quartiers."
            txtQuartier.AccessibleName = "Quartiertyp"
            txtQuartier.IsResetTextOnValidate = True
            txtQuartier.Location = New Point(140, 240)
            txtQuartier.Name = "txtQuartier"
            txtQuartier.SearchInText = True
            txtQuartier.Size = New Size(140, 22)
            txtQuartier.TabIndex = 8
            txtQuartier.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemQuartier
            ' 
            itemQuartier.Control = txtQuartier
            itemQuartier.Location = New Point(0, 208)
            itemQuartier.Name = "itemQuartier"
            itemQuartier.Size = New Size(268, 26)
            itemQuartier.Text = "&Quartiertyp"
            ' 
            ' spaceAllgemein
            ' 
            spaceAllgemein.AllowHotTrack = False
            spaceAllgemein.Location = New Point(0, 234)
            spaceAllgemein.Name = "spaceAllgemein"
            spaceAllgemein.Size = New Size(268, 10)
            ' 
            ' grpAllgemein
            ' 
            grpAllgemein.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            grpAllgemein.Items.AddRange(New BaseLayoutItem() {itemRingnummer, itemBeringer, itemOrt, itemBeringungsdatum, itemArt, itemGeschlecht, itemAlter, itemReproduktion, itemQuartier, spaceAllgemein})
            grpAllgemein.Location = New Point(0, 0)
            grpAllgemein.Name = "grpAllgemein"
            grpAllgemein.OptionsTableLayoutItem.ColumnIndex = 0
            grpAllgemein.OptionsTableLayoutItem.RowIndex = 0
            grpAllgemein.Size = New Size(292, 290)
            grpAllgemein.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 8, 2, 2)
            grpAllgemein.Text = "Allgemeine Angaben"
            ' 
            ' txtHabitat
            ' 
            txtHabitat.AccessibleDescription = "Habitat am Beringungsort."
            txtHabitat.AccessibleName = "Habitat"
            txtHabitat.IsResetTextOnValidate = True
            txtHabitat.Location = New Point(432, 32)
            txtHabitat.Name = "txtHabitat"
            txtHabitat.SearchInText = True
            txtHabitat.Size = New Size(140, 22)
            txtHabitat.TabIndex = 9
            txtHabitat.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemHabitat
            ' 
            itemHabitat.Control = txtHabitat
            itemHabitat.Location = New Point(0, 0)
            itemHabitat.Name = "itemHabitat"
            itemHabitat.Size = New Size(268, 26)
            itemHabitat.Text = "&Habitat"
            ' 
            ' txtBiotop
            ' 
            txtBiotop.AccessibleDescription = "Biotoptyp am Beringungsort."
            txtBiotop.AccessibleName = "Biotop"
            txtBiotop.IsResetTextOnValidate = True
            txtBiotop.Location = New Point(432, 58)
            txtBiotop.Name = "txtBiotop"
            txtBiotop.SearchInText = True
            txtBiotop.Size = New Size(140, 22)
            txtBiotop.TabIndex = 10
            txtBiotop.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemBiotop
            ' 
            itemBiotop.Control = txtBiotop
            itemBiotop.Location = New Point(0, 26)
            itemBiotop.Name = "itemBiotop"
            itemBiotop.Size = New Size(268, 26)
            itemBiotop.Text = "B&iotop"
            ' 
            ' txtZustand
            ' 
            txtZustand.AccessibleDescription = "Verhalten beziehungsweise Zustand des Tieres."
            txtZustand.AccessibleName = "Zustand"
            txtZustand.IsResetTextOnValidate = True
            txtZustand.Location = New Point(432, 84)
            txtZustand.Name = "txtZustand"
            txtZustand.SearchInText = True
            txtZustand.Size = New Size(140, 22)
            txtZustand.TabIndex = 11
            txtZustand.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.NonEdit
            ' 
            ' itemZustand
            ' 
            itemZustand.Control = txtZustand
            itemZustand.Location = New Point(0, 52)
            itemZustand.Name = "itemZustand"
            itemZustand.Size = New Size(268, 26)
            itemZustand.Text = "&Zustand"
            ' 
            ' txtMasse
            ' 
            txtMasse.AccessibleDescription = "Gewicht des Tieres in Gramm."
            txtMasse.AccessibleName = "Gewicht"
            txtMasse.Location = New Point(432, 110)
            txtMasse.MaxLength = 0
            txtMasse.Name = "txtMasse"
            txtMasse.SelectOnFocus = True
            txtMasse.Size = New Size(140, 22)
            txtMasse.TabIndex = 12
            ' 
            ' itemMasse
            ' 
            itemMasse.Control = txtMasse
            itemMasse.Location = New Point(0, 78)
            itemMasse.Name = "itemMasse"
            itemMasse.Size = New Size(268, 26)
            itemMasse.Text = "Ge&wicht"
            ' 
            ' txtUnterarmlaenge
            ' 
            txtUnterarmlaenge.AccessibleDescription = "Länge des Unterarms in Millimetern."
            txtUnterarmlaenge.AccessibleName = "Länge Unterarm"
            txtUnterarmlaenge.Location = New Point(432, 136)
            txtUnterarmlaenge.MaxLength = 0
            txtUnterarmlaenge.Name = "txtUnterarmlaenge"
            txtUnterarmlaenge.SelectOnFocus = True
            txtUnterarmlaenge.Size = New Size(140, 22)
            txtUnterarmlaenge.TabIndex = cID_Modul
            ' 
            ' itemUnterarmlaenge
            ' 
            itemUnterarmlaenge.Control = txtUnterarmlaenge
            itemUnterarmlaenge.Location = New Point(0, 104)
            itemUnterarmlaenge.Name = "itemUnterarmlaenge"
            itemUnterarmlaenge.Size = New Size(268, 26)
            itemUnterarmlaenge.Text = "Länge &Unterarm"
            ' 
            ' txtLange5Finger
            ' 
            txtLange5Finger.AccessibleDescription = "Länge des fünften Fingers in Millimetern."
            txtLange5Finger.AccessibleName = "Länge 5. Finger"
            txtLange5Finger.Location = New Point(432, 162)
            txtLange5Finger.MaxLength = 0
            txtLange5Finger.Name = "txtLange5Finger"
            txtLange5Finger.SelectOnFocus = True
            txtLange5Finger.Size = New Size(140, 22)
            txtLange5Finger.TabIndex = 14
            ' 
            ' itemLange5Finger
            ' 
            itemLange5Finger.Control = txtLange5Finger
            itemLange5Finger.Location = New Point(0, 130)
            itemLange5Finger.Name = "itemLange5Finger"
            itemLange5Finger.Size = New Size(268, 26)
            itemLange5Finger.Text = "Länge &5. Finger"
            ' 
            ' txtBemerkung
            ' 
            txtBemerkung.AccessibleDescription = "Freier Text zur Beringung."
            txtBemerkung.AccessibleName = "Bemerkung"
            txtBemerkung.Location = New Point(432, 188)
            txtBemerkung.MaxLength = 0
            txtBemerkung.Name = "txtBemerkung"
            txtBemerkung.SelectOnFocus = True
            txtBemerkung.Size = New Size(140, 76)
            txtBemerkung.TabIndex = 15
            ' 
            ' itemBemerkung
            ' 
            itemBemerkung.Control = txtBemerkung
            itemBemerkung.Location = New Point(0, 156)
            itemBemerkung.Name = "itemBemerkung"
            itemBemerkung.Size = New Size(268, 88)
            itemBemerkung.Text = "Be&merkung"
            ' 
            ' grpWeitere
            ' 
            grpWeitere.Items.AddRange(New BaseLayoutItem() {itemHabitat, itemBiotop, itemZustand, itemMasse, itemUnterarmlaenge, itemLange5Finger, itemBemerkung})
            grpWeitere.Location = New Point(292, 0)
            grpWeitere.Name = "grpWeitere"
            grpWeitere.OptionsTableLayoutItem.ColumnIndex = 1
            grpWeitere.OptionsTableLayoutItem.RowIndex = 0
            grpWeitere.Size = New Size(292, 290)
            grpWeitere.Spacing = New DevExpress.XtraLayout.Utils.Padding(8, 8, 2, 2)
            grpWeitere.Text = "weitere Angaben"
            ' 
            ' txtArtDeutsch
            ' 
            txtArtDeutsch.AccessibleDescription = "Deutsche Bezeichnung der beringten Art. Der Wert kann nicht geändert werden."
            txtArtDeutsch.AccessibleName = "Art deutsch"
            txtArtDeutsch.IsReadOnly = True
            txtArtDeutsch.Location = New Point(596, 32)
            txtArtDeutsch.MaxLength = 0
            txtArtDeutsch.Name = "txtArtDeutsch"
            txtArtDeutsch.SelectOnFocus = True
            txtArtDeutsch.Size = New Size(137, 22)
            txtArtDeutsch.TabIndex = 16
            ' 
            ' itemArtDeutsch
            ' 
            itemArtDeutsch.Control = txtArtDeutsch
            itemArtDeutsch.Location = New Point(0, 0)
            itemArtDeutsch.Name = "itemArtDeutsch"
            itemArtDeutsch.Size = New Size(161, 26)
            itemArtDeutsch.Text = "Art (deutsch)"
            ' 
            ' txtArtWissenschaftlich
            ' 
            txtArtWissenschaftlich.AccessibleDescription = "Wissenschaftliche Bezeichnung der beringten Art. Der Wert kann nicht geändert werden."
            txtArtWissenschaftlich.AccessibleName = "Art wissenschaftlich"
            txtArtWissenschaftlich.IsReadOnly = True
            txtArtWissenschaftlich.Location = New Point(596, 58)
            txtArtWissenschaftlich.MaxLength = 0
            txtArtWissenschaftlich.Name = "txtArtWissenschaftlich"
            txtArtWissenschaftlich.SelectOnFocus = True
            txtArtWissenschaftlich.Size = New Size(137, 22)
            txtArtWissenschaftlich.TabIndex = 17
            ' 
            ' itemArtWissenschaftlich
            ' 
            itemArtWissenschaftlich.Control = txtArtWissenschaftlich
            itemArtWissenschaftlich.Location = New Point(0, 26)
            itemArtWissenschaftlich.Name = "itemArtWissenschaftlich"
            itemArtWissenschaftlich.Size = New Size(161, 26)
            itemArtWissenschaftlich.Text = "Art (wiss.)"
            ' 
            ' txtGeburtsdatum
            ' 
            txtGeburtsdatum.AccessibleDescription = "Aus der Altersklasse errechnetes Geburtsdatum. Der Wert kann nicht geändert werden."
            txtGeburtsdatum.AccessibleName = "fiktives Geburtsdatum"
            txtGeburtsdatum.IsReadOnly = True
            txtGeburtsdatum.Location = New Point(596, 105)
            txtGeburtsdatum.MaxLength = 0
            txtGeburtsdatum.Name = "txtGeburtsdatum"
            txtGeburtsdatum.SelectOnFocus = True
            txtGeburtsdatum.Size = New Size(137, 22)
            txtGeburtsdatum.TabIndex = 18
            ' 
            ' itemGeburtsdatum
            ' 
            itemGeburtsdatum.Control = txtGeburtsdatum
            itemGeburtsdatum.Location = New Point(0, 52)
            itemGeburtsdatum.Name = "itemGeburtsdatum"
            itemGeburtsdatum.Size = New Size(161, 47)
            itemGeburtsdatum.Text = "fikti&ves Geburtsdatum"
            ' 
            ' txtKarteGesendet
            ' 
            txtKarteGesendet.AccessibleDescription = "Vermerkt, dass die Beringungskarte versendet wurde."
            txtKarteGesendet.AccessibleName = "Karte gesendet"
            txtKarteGesendet.Location = New Point(596, 131)
            txtKarteGesendet.Name = "txtKarteGesendet"
            txtKarteGesendet.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Liste
            txtKarteGesendet.Size = New Size(137, 22)
            txtKarteGesendet.TabIndex = 19
            ' 
            ' itemKarteGesendet
            ' 
            itemKarteGesendet.Control = txtKarteGesendet
            itemKarteGesendet.Location = New Point(0, 99)
            itemKarteGesendet.Name = "itemKarteGesendet"
            itemKarteGesendet.Size = New Size(161, 26)
            itemKarteGesendet.Text = "&Karte gesendet"
            ' 
            ' lstAlteRingnummern
            ' 
            lstAlteRingnummern.AccessibleDescription = "Frühere Ringnummern desselben Tieres."
            lstAlteRingnummern.AccessibleName = "Alte Ringnummern"
            lstAlteRingnummern.Location = New Point(596, 178)
            lstAlteRingnummern.Name = "lstAlteRingnummern"
            lstAlteRingnummern.Size = New Size(137, 98)
            lstAlteRingnummern.TabIndex = 20
            ' 
            ' itemAlteRingnummern
            ' 
            itemAlteRingnummern.Control = lstAlteRingnummern
            itemAlteRingnummern.Location = New Point(0, 125)
            itemAlteRingnummern.Name = "itemAlteRingnummern"
            itemAlteRingnummern.Size = New Size(161, 119)
            itemAlteRingnummern.Text = "Alte Ring&nummern"
            ' 
            ' grpSonstige
            ' 
            grpSonstige.Items.AddRange(New BaseLayoutItem() {itemArtDeutsch, itemArtWissenschaftlich, itemGeburtsdatum, itemKarteGesendet, itemAlteRingnummern})
            grpSonstige.Location = New Point(584, 0)
            grpSonstige.Name = "grpSonstige"
            grpSonstige.OptionsTableLayoutItem.ColumnIndex = 2
            grpSonstige.OptionsTableLayoutItem.RowIndex = 0
            grpSonstige.Size = New Size(185, 290)
            grpSonstige.Spacing = New DevExpress.XtraLayout.Utils.Padding(8, 2, 2, 2)
            grpSonstige.Text = "Sonstige Angaben"
            ' 
            ' grpOben
            ' 
            grpOben.GroupBordersVisible = False
            grpOben.Items.AddRange(New BaseLayoutItem() {grpAllgemein, grpWeitere, grpSonstige})
            grpOben.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
            grpOben.Location = New Point(0, 0)
            grpOben.Name = "grpOben"
            grpOben.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New ColumnDefinition() {New ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 38}, New ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 38}, New ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 24}})
            grpOben.OptionsTableLayoutGroup.RowDefinitions.AddRange(New RowDefinition() {New RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100}})
            grpOben.Size = New Size(769, 290)
            grpOben.TextVisible = False
            ' 
            ' splitterOben
            ' 
            splitterOben.AllowHotTrack = True
            splitterOben.Location = New Point(0, 290)
            splitterOben.Name = "splitterOben"
            splitterOben.Size = New Size(769, 10)
            ' 
            ' GridGroupingControl
            ' 
            GridGroupingControl.AccessibleDescription = "Liste der Wiederfunde zu dieser Ringnummer"
            GridGroupingControl.AccessibleName = "Wiederfunde"
            GridGroupingControl.AllowUserEditColumnPositions = True
            GridGroupingControl.AllowUserResizeColumns = True
            GridGroupingControl.AllowUserResizeRows = False
            GridGroupingControl.AppTitle = ""
            GridGroupingControl.ColumnMinWidth = 100
            GridGroupingControl.FilterBarModus = NORNERIO.Standard.Controls.DevEx.GridEx.eFilterBarModus.Intelligent
            GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
            GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
            GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
            GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
            GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
            GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
            GridGroupingControl.IsCanEditCell = False
            GridGroupingControl.IsReadOnly = False
            GridGroupingControl.IsSetColumnsCaptions = True
            GridGroupingControl.IsSetColumnsPosition = True
            GridGroupingControl.IsSetColumnsWidth = True
            GridGroupingControl.IsSetVisibleColumns = True
            GridGroupingControl.IsShowFilterBar = False
            GridGroupingControl.IsToolTipVisible = True
            GridGroupingControl.IsUseAlternatingRowColor = True
            GridGroupingControl.IsUseAutoColumnWidths = False
            GridGroupingControl.IsUseGridLines = False
            GridGroupingControl.IsUseInternColumnRemove = False
            GridGroupingControl.IsUseInternColumnSelection = False
            GridGroupingControl.ListItemFont = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemFont.EditRowBold
            GridGroupingControl.ListItemSize = NORNERIO.Standard.Controls.DevEx.GridEx.eListItemSize.Normal
            GridGroupingControl.Location = New Point(24, 332)
            GridGroupingControl.MaxRowsFilterBar = 50000
            GridGroupingControl.MultiSelect = True
            GridGroupingControl.Name = "GridGroupingControl"
            GridGroupingControl.RegistryName = ""
            GridGroupingControl.RegistryType = ""
            GridGroupingControl.Size = New Size(697, 232)
            GridGroupingControl.TabIndex = 21
            GridGroupingControl.Text = "GridGroupingControl"
            ' 
            ' itemGrid
            ' 
            itemGrid.Control = GridGroupingControl
            itemGrid.Location = New Point(0, 0)
            itemGrid.Name = "itemGrid"
            itemGrid.Size = New Size(697, 232)
            itemGrid.TextVisible = False
            itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            ' 
            ' grpWiederfunde
            ' 
            grpWiederfunde.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
            grpWiederfunde.Items.AddRange(New BaseLayoutItem() {itemGrid})
            grpWiederfunde.Location = New Point(0, 300)
            grpWiederfunde.Name = "grpWiederfunde"
            grpWiederfunde.Size = New Size(769, 268)
            grpWiederfunde.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
            grpWiederfunde.Text = "Wiederfunde zu dieser Ringnummer"
            ' 
            ' Root
            ' 
            Root.EnableIndentsWithoutBorders = DefaultBoolean.True
            Root.GroupBordersVisible = False
            Root.Items.AddRange(New BaseLayoutItem() {grpOben, splitterOben, grpWiederfunde})
            Root.Name = "Root"
            Root.Size = New Size(745, 588)
            Root.TextVisible = False
            ' 
            ' CtlBatBaseDetails
            ' 
            CtlBatBaseDetails.AccessibleDescription = "Filter und Einzelheiten zum gewählten Datensatz"
            CtlBatBaseDetails.AccessibleName = "BatBase-Einzelheiten"
            CtlBatBaseDetails.Dock = DockStyle.Fill
            CtlBatBaseDetails.Location = New Point(0, 0)
            CtlBatBaseDetails.Name = "CtlBatBaseDetails"
            CtlBatBaseDetails.Size = New Size(325, 588)
            CtlBatBaseDetails.TabIndex = 0
            ' 
            ' ctlBatBase
            ' 
            AutoScaleMode = AutoScaleMode.Inherit
            Controls.Add(SplitterMain)
            Name = "ctlBatBase"
            Size = New Size(1080, 588)
            DirectCast(itemGrid, ISupportInitialize).EndInit()
            DirectCast(grpWiederfunde, ISupportInitialize).EndInit()
            DirectCast(splitterOben, ISupportInitialize).EndInit()
            DirectCast(itemAlteRingnummern, ISupportInitialize).EndInit()
            DirectCast(itemKarteGesendet, ISupportInitialize).EndInit()
            DirectCast(itemGeburtsdatum, ISupportInitialize).EndInit()
            DirectCast(itemArtWissenschaftlich, ISupportInitialize).EndInit()
            DirectCast(itemArtDeutsch, ISupportInitialize).EndInit()
            DirectCast(grpSonstige, ISupportInitialize).EndInit()
            DirectCast(itemBemerkung, ISupportInitialize).EndInit()
            DirectCast(itemLange5Finger, ISupportInitialize).EndInit()
            DirectCast(itemUnterarmlaenge, ISupportInitialize).EndInit()
            DirectCast(itemMasse, ISupportInitialize).EndInit()
            DirectCast(itemZustand, ISupportInitialize).EndInit()
            DirectCast(itemBiotop, ISupportInitialize).EndInit()
            DirectCast(itemHabitat, ISupportInitialize).EndInit()
            DirectCast(grpWeitere, ISupportInitialize).EndInit()
            DirectCast(spaceAllgemein, ISupportInitialize).EndInit()
            DirectCast(itemQuartier, ISupportInitialize).EndInit()
            DirectCast(itemReproduktion, ISupportInitialize).EndInit()
            DirectCast(itemAlter, ISupportInitialize).EndInit()
            DirectCast(itemGeschlecht, ISupportInitialize).EndInit()
            DirectCast(itemArt, ISupportInitialize).EndInit()
            DirectCast(itemBeringungsdatum, ISupportInitialize).EndInit()
            DirectCast(itemOrt, ISupportInitialize).EndInit()
            DirectCast(itemBeringer, ISupportInitialize).EndInit()
            DirectCast(itemRingnummer, ISupportInitialize).EndInit()
            DirectCast(grpAllgemein, ISupportInitialize).EndInit()
            DirectCast(grpOben, ISupportInitialize).EndInit()
            DirectCast(Root, ISupportInitialize).EndInit()
            DirectCast(GridGroupingControl, ISupportInitialize).EndInit()
            DirectCast(txtKarteGesendet, ISupportInitialize).EndInit()
            DirectCast(txtGeburtsdatum, ISupportInitialize).EndInit()
            DirectCast(txtArtWissenschaftlich, ISupportInitialize).EndInit()
            DirectCast(txtArtDeutsch, ISupportInitialize).EndInit()
            DirectCast(txtBemerkung, ISupportInitialize).EndInit()
            DirectCast(txtLange5Finger, ISupportInitialize).EndInit()
            DirectCast(txtUnterarmlaenge, ISupportInitialize).EndInit()
            DirectCast(txtMasse, ISupportInitialize).EndInit()
            DirectCast(txtZustand, ISupportInitialize).EndInit()
            DirectCast(txtBiotop, ISupportInitialize).EndInit()
            DirectCast(txtHabitat, ISupportInitialize).EndInit()
            DirectCast(txtQuartier, ISupportInitialize).EndInit()
            DirectCast(txtReproduktion, ISupportInitialize).EndInit()
            DirectCast(txtAlter, ISupportInitialize).EndInit()
            DirectCast(cboGeschlecht, ISupportInitialize).EndInit()
            DirectCast(txtArt, ISupportInitialize).EndInit()
            DirectCast(txtBeringungsdatum.Properties.CalendarTimeProperties, ISupportInitialize).EndInit()
            DirectCast(txtBeringungsdatum.Properties, ISupportInitialize).EndInit()
            DirectCast(txtOrt, ISupportInitialize).EndInit()
            DirectCast(txtBeringer, ISupportInitialize).EndInit()
            DirectCast(txtRingnummer, ISupportInitialize).EndInit()
            LayoutMain.ResumeLayout(False)
            DirectCast(LayoutMain, ISupportInitialize).EndInit()
            SplitterMain.ResumeLayout(False)
            DirectCast(SplitterMain, ISupportInitialize).EndInit()
            ResumeLayout(False)
        End Sub


    End Class
End Namespace
