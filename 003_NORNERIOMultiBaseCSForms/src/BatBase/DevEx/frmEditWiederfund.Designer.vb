Namespace BatBase.DevEx

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEditWiederfund

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.txtRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBeringer = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtOrt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBeringungsdatum = New DevExpress.XtraEditors.DateEdit()
        Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtGeschlecht = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtAlter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtMasse = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtUnterarmlaenge = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtLaenge5Finger = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtReproduktion = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtNachweistyp = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtQuartier = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtHabitat = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtBiotop = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtZustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtVerletzung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtKoerperseite = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtAktuellerZustand = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtUnklareMeldung = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.txtKarteSended = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpWiederfund = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringungsdatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeschlecht = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAlter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMasse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUnterarmlaenge = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLaenge5Finger = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuartier = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHabitat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceWiederfund = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRingverletzung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemVerletzung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoerperseite = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAktuellerZustand = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpSonstige = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUnklareMeldung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKarteSended = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        CType(Me.txtRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeringungsdatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBeringungsdatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGeschlecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAlter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnterarmlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLaenge5Finger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQuartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHabitat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVerletzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKoerperseite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAktuellerZustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnklareMeldung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKarteSended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeschlecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAlter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUnterarmlaenge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLaenge5Finger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHabitat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRingverletzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerletzung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoerperseite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAktuellerZustand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSonstige, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUnklareMeldung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKarteSended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.txtRingnummer)
        Me.LayoutMain.Controls.Add(Me.txtBeringer)
        Me.LayoutMain.Controls.Add(Me.txtOrt)
        Me.LayoutMain.Controls.Add(Me.txtBeringungsdatum)
        Me.LayoutMain.Controls.Add(Me.txtArt)
        Me.LayoutMain.Controls.Add(Me.txtGeschlecht)
        Me.LayoutMain.Controls.Add(Me.txtAlter)
        Me.LayoutMain.Controls.Add(Me.txtMasse)
        Me.LayoutMain.Controls.Add(Me.txtUnterarmlaenge)
        Me.LayoutMain.Controls.Add(Me.txtLaenge5Finger)
        Me.LayoutMain.Controls.Add(Me.txtReproduktion)
        Me.LayoutMain.Controls.Add(Me.txtNachweistyp)
        Me.LayoutMain.Controls.Add(Me.txtQuartier)
        Me.LayoutMain.Controls.Add(Me.txtHabitat)
        Me.LayoutMain.Controls.Add(Me.txtBiotop)
        Me.LayoutMain.Controls.Add(Me.txtZustand)
        Me.LayoutMain.Controls.Add(Me.txtVerletzung)
        Me.LayoutMain.Controls.Add(Me.txtKoerperseite)
        Me.LayoutMain.Controls.Add(Me.txtAktuellerZustand)
        Me.LayoutMain.Controls.Add(Me.txtUnklareMeldung)
        Me.LayoutMain.Controls.Add(Me.txtKarteSended)
        Me.LayoutMain.Controls.Add(Me.txtBemerkung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(937, 473)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'txtRingnummer
        '
        Me.txtRingnummer.AccessibleDescription = "Nummer des Rings, der wiedergefunden wurde. Die Schaltfläche im Feld prüft sie g" &
    "egen die Datenbank."
        Me.txtRingnummer.AccessibleName = "Ringnummer"
        Me.txtRingnummer.ButtonToolTip = "Ringnummer prüfen"
        Me.txtRingnummer.IsButtonVisible = True
        Me.txtRingnummer.Location = New System.Drawing.Point(160, 32)
        Me.txtRingnummer.MaxLength = 255
        Me.txtRingnummer.Name = "txtRingnummer"
        Me.txtRingnummer.SelectOnFocus = True
        Me.txtRingnummer.Size = New System.Drawing.Size(280, 22)
        Me.txtRingnummer.TabIndex = 0
        Me.txtRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Integer
        Me.txtRingnummer.Value = ""
        '
        'txtBeringer
        '
        Me.txtBeringer.AccessibleDescription = "Person, die den Wiederfund gemeldet hat."
        Me.txtBeringer.AccessibleName = "Beobachter"
        Me.txtBeringer.IsResetTextOnValidate = True
        Me.txtBeringer.Location = New System.Drawing.Point(160, 58)
        Me.txtBeringer.Name = "txtBeringer"
        Me.txtBeringer.SearchInText = True
        Me.txtBeringer.Size = New System.Drawing.Size(280, 22)
        Me.txtBeringer.TabIndex = 1
        Me.txtBeringer.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combobox
        '
        'txtOrt
        '
        Me.txtOrt.AccessibleDescription = "Ort, an dem das Tier wiedergefunden wurde."
        Me.txtOrt.AccessibleName = "Wiederfundort"
        Me.txtOrt.IsResetTextOnValidate = True
        Me.txtOrt.Location = New System.Drawing.Point(160, 84)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.SearchInText = True
        Me.txtOrt.Size = New System.Drawing.Size(280, 22)
        Me.txtOrt.TabIndex = 2
        Me.txtOrt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combobox
        '
        'txtBeringungsdatum
        '
        Me.txtBeringungsdatum.AccessibleDescription = "Tag, an dem das Tier wiedergefunden wurde."
        Me.txtBeringungsdatum.AccessibleName = "Wiederfunddatum"
        Me.txtBeringungsdatum.EditValue = Nothing
        Me.txtBeringungsdatum.Location = New System.Drawing.Point(160, 110)
        Me.txtBeringungsdatum.Name = "txtBeringungsdatum"
        Me.txtBeringungsdatum.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtBeringungsdatum.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtBeringungsdatum.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtBeringungsdatum.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtBeringungsdatum.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtBeringungsdatum.Properties.NullText = ""
        Me.txtBeringungsdatum.Properties.ShowClear = True
        Me.txtBeringungsdatum.Properties.ShowToday = True
        Me.txtBeringungsdatum.Size = New System.Drawing.Size(280, 22)
        Me.txtBeringungsdatum.TabIndex = 3
        '
        'txtArt
        '
        Me.txtArt.AccessibleDescription = "Art der wiedergefundenen Fledermaus."
        Me.txtArt.AccessibleName = "Fledermausart"
        Me.txtArt.IsResetTextOnValidate = True
        Me.txtArt.Location = New System.Drawing.Point(160, 136)
        Me.txtArt.Name = "txtArt"
        Me.txtArt.SearchInText = True
        Me.txtArt.Size = New System.Drawing.Size(280, 22)
        Me.txtArt.TabIndex = 4
        Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combobox
        '
        'txtGeschlecht
        '
        Me.txtGeschlecht.AccessibleDescription = "Geschlecht des Tieres."
        Me.txtGeschlecht.AccessibleName = "Geschlecht"
        Me.txtGeschlecht.IsResetTextOnValidate = True
        Me.txtGeschlecht.Location = New System.Drawing.Point(160, 162)
        Me.txtGeschlecht.Name = "txtGeschlecht"
        Me.txtGeschlecht.SearchInText = True
        Me.txtGeschlecht.Size = New System.Drawing.Size(280, 22)
        Me.txtGeschlecht.TabIndex = 5
        Me.txtGeschlecht.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtAlter
        '
        Me.txtAlter.AccessibleDescription = "Altersklasse des Tieres."
        Me.txtAlter.AccessibleName = "Alter"
        Me.txtAlter.IsResetTextOnValidate = True
        Me.txtAlter.Location = New System.Drawing.Point(160, 188)
        Me.txtAlter.Name = "txtAlter"
        Me.txtAlter.SearchInText = True
        Me.txtAlter.Size = New System.Drawing.Size(280, 22)
        Me.txtAlter.TabIndex = 6
        Me.txtAlter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtMasse
        '
        Me.txtMasse.AccessibleDescription = "Gewicht des Tieres in Gramm."
        Me.txtMasse.AccessibleName = "Gewicht"
        Me.txtMasse.Location = New System.Drawing.Point(160, 214)
        Me.txtMasse.MaxLength = 32767
        Me.txtMasse.Name = "txtMasse"
        Me.txtMasse.SelectOnFocus = True
        Me.txtMasse.Size = New System.Drawing.Size(280, 22)
        Me.txtMasse.TabIndex = 7
        '
        'txtUnterarmlaenge
        '
        Me.txtUnterarmlaenge.AccessibleDescription = "Länge des Unterarms in Millimetern."
        Me.txtUnterarmlaenge.AccessibleName = "Länge Unterarm"
        Me.txtUnterarmlaenge.Location = New System.Drawing.Point(160, 240)
        Me.txtUnterarmlaenge.MaxLength = 32767
        Me.txtUnterarmlaenge.Name = "txtUnterarmlaenge"
        Me.txtUnterarmlaenge.SelectOnFocus = True
        Me.txtUnterarmlaenge.Size = New System.Drawing.Size(280, 22)
        Me.txtUnterarmlaenge.TabIndex = 8
        '
        'txtLaenge5Finger
        '
        Me.txtLaenge5Finger.AccessibleDescription = "Länge des fünften Fingers in Millimetern."
        Me.txtLaenge5Finger.AccessibleName = "Länge 5. Finger"
        Me.txtLaenge5Finger.Location = New System.Drawing.Point(160, 266)
        Me.txtLaenge5Finger.MaxLength = 32767
        Me.txtLaenge5Finger.Name = "txtLaenge5Finger"
        Me.txtLaenge5Finger.SelectOnFocus = True
        Me.txtLaenge5Finger.Size = New System.Drawing.Size(280, 22)
        Me.txtLaenge5Finger.TabIndex = 9
        '
        'txtReproduktion
        '
        Me.txtReproduktion.AccessibleDescription = "Reproduktionszustand des Tieres."
        Me.txtReproduktion.AccessibleName = "Reproduktion"
        Me.txtReproduktion.IsResetTextOnValidate = True
        Me.txtReproduktion.Location = New System.Drawing.Point(160, 292)
        Me.txtReproduktion.Name = "txtReproduktion"
        Me.txtReproduktion.SearchInText = True
        Me.txtReproduktion.Size = New System.Drawing.Size(280, 22)
        Me.txtReproduktion.TabIndex = 10
        Me.txtReproduktion.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtNachweistyp
        '
        Me.txtNachweistyp.AccessibleDescription = "Art des Nachweises."
        Me.txtNachweistyp.AccessibleName = "Nachweistyp"
        Me.txtNachweistyp.IsResetTextOnValidate = True
        Me.txtNachweistyp.Location = New System.Drawing.Point(160, 318)
        Me.txtNachweistyp.Name = "txtNachweistyp"
        Me.txtNachweistyp.SearchInText = True
        Me.txtNachweistyp.Size = New System.Drawing.Size(280, 22)
        Me.txtNachweistyp.TabIndex = 11
        Me.txtNachweistyp.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtQuartier
        '
        Me.txtQuartier.AccessibleDescription = "Art des Quartiers."
        Me.txtQuartier.AccessibleName = "Quartiertyp"
        Me.txtQuartier.IsResetTextOnValidate = True
        Me.txtQuartier.Location = New System.Drawing.Point(160, 344)
        Me.txtQuartier.Name = "txtQuartier"
        Me.txtQuartier.SearchInText = True
        Me.txtQuartier.Size = New System.Drawing.Size(280, 22)
        Me.txtQuartier.TabIndex = 12
        Me.txtQuartier.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtHabitat
        '
        Me.txtHabitat.AccessibleDescription = "Habitat am Wiederfundort."
        Me.txtHabitat.AccessibleName = "Habitat"
        Me.txtHabitat.IsResetTextOnValidate = True
        Me.txtHabitat.Location = New System.Drawing.Point(160, 370)
        Me.txtHabitat.Name = "txtHabitat"
        Me.txtHabitat.SearchInText = True
        Me.txtHabitat.Size = New System.Drawing.Size(280, 22)
        Me.txtHabitat.TabIndex = 13
        Me.txtHabitat.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtBiotop
        '
        Me.txtBiotop.AccessibleDescription = "Biotoptyp am Wiederfundort."
        Me.txtBiotop.AccessibleName = "Biotop"
        Me.txtBiotop.IsResetTextOnValidate = True
        Me.txtBiotop.Location = New System.Drawing.Point(160, 396)
        Me.txtBiotop.Name = "txtBiotop"
        Me.txtBiotop.SearchInText = True
        Me.txtBiotop.Size = New System.Drawing.Size(280, 22)
        Me.txtBiotop.TabIndex = 14
        Me.txtBiotop.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtZustand
        '
        Me.txtZustand.AccessibleDescription = "Verhalten beziehungsweise Zustand des Tieres."
        Me.txtZustand.AccessibleName = "Zustand"
        Me.txtZustand.IsResetTextOnValidate = True
        Me.txtZustand.Location = New System.Drawing.Point(160, 422)
        Me.txtZustand.Name = "txtZustand"
        Me.txtZustand.SearchInText = True
        Me.txtZustand.Size = New System.Drawing.Size(280, 22)
        Me.txtZustand.TabIndex = 15
        Me.txtZustand.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtVerletzung
        '
        Me.txtVerletzung.AccessibleDescription = "Art der Verletzung durch den Ring."
        Me.txtVerletzung.AccessibleName = "Ringverletzung"
        Me.txtVerletzung.IsResetTextOnValidate = True
        Me.txtVerletzung.Location = New System.Drawing.Point(628, 32)
        Me.txtVerletzung.Name = "txtVerletzung"
        Me.txtVerletzung.SearchInText = True
        Me.txtVerletzung.Size = New System.Drawing.Size(285, 22)
        Me.txtVerletzung.TabIndex = 16
        Me.txtVerletzung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtKoerperseite
        '
        Me.txtKoerperseite.AccessibleDescription = "Körperseite, an der der Ring sitzt."
        Me.txtKoerperseite.AccessibleName = "Körperseite"
        Me.txtKoerperseite.IsResetTextOnValidate = True
        Me.txtKoerperseite.Location = New System.Drawing.Point(628, 58)
        Me.txtKoerperseite.Name = "txtKoerperseite"
        Me.txtKoerperseite.SearchInText = True
        Me.txtKoerperseite.Size = New System.Drawing.Size(285, 22)
        Me.txtKoerperseite.TabIndex = 17
        Me.txtKoerperseite.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtAktuellerZustand
        '
        Me.txtAktuellerZustand.AccessibleDescription = "Zustand des Tieres beim Wiederfund."
        Me.txtAktuellerZustand.AccessibleName = "Aktueller Zustand"
        Me.txtAktuellerZustand.IsResetTextOnValidate = True
        Me.txtAktuellerZustand.Location = New System.Drawing.Point(628, 84)
        Me.txtAktuellerZustand.Name = "txtAktuellerZustand"
        Me.txtAktuellerZustand.SearchInText = True
        Me.txtAktuellerZustand.Size = New System.Drawing.Size(285, 22)
        Me.txtAktuellerZustand.TabIndex = 18
        Me.txtAktuellerZustand.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.StandardCode
        '
        'txtUnklareMeldung
        '
        Me.txtUnklareMeldung.AccessibleDescription = "Kennzeichnung unklarer Meldungen."
        Me.txtUnklareMeldung.AccessibleName = "Unklare Meldung"
        Me.txtUnklareMeldung.IsResetTextOnValidate = True
        Me.txtUnklareMeldung.Location = New System.Drawing.Point(628, 138)
        Me.txtUnklareMeldung.Name = "txtUnklareMeldung"
        Me.txtUnklareMeldung.SearchInText = True
        Me.txtUnklareMeldung.Size = New System.Drawing.Size(285, 22)
        Me.txtUnklareMeldung.TabIndex = 19
        Me.txtUnklareMeldung.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combobox
        '
        'txtKarteSended
        '
        Me.txtKarteSended.AccessibleDescription = "Vermerkt, dass die Rückmeldekarte an den Finder gesendet wurde."
        Me.txtKarteSended.AccessibleName = "Karte gesendet"
        Me.txtKarteSended.Location = New System.Drawing.Point(492, 164)
        Me.txtKarteSended.Name = "txtKarteSended"
        Me.txtKarteSended.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Combobox
        Me.txtKarteSended.Size = New System.Drawing.Size(421, 22)
        Me.txtKarteSended.TabIndex = 20
        '
        'txtBemerkung
        '
        Me.txtBemerkung.AccessibleDescription = "Freier Text zum Wiederfund."
        Me.txtBemerkung.AccessibleName = "Bemerkung"
        Me.txtBemerkung.Location = New System.Drawing.Point(628, 190)
        Me.txtBemerkung.MaxLength = 32767
        Me.txtBemerkung.Name = "txtBemerkung"
        Me.txtBemerkung.SelectOnFocus = True
        Me.txtBemerkung.Size = New System.Drawing.Size(285, 259)
        Me.txtBemerkung.TabIndex = 21
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpWiederfund, Me.grpRechts})
        Me.Root.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.Root.Name = "Root"
        Me.Root.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50}})
        Me.Root.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100}})
        Me.Root.Size = New System.Drawing.Size(937, 473)
        Me.Root.Text = "Wiederfund erfassen"
        Me.Root.TextVisible = True
        '
        'grpWiederfund
        '
        Me.grpWiederfund.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpWiederfund.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRingnummer, Me.itemBeringer, Me.itemOrt, Me.itemBeringungsdatum, Me.itemArt, Me.itemGeschlecht, Me.itemAlter, Me.itemMasse, Me.itemUnterarmlaenge, Me.itemLaenge5Finger, Me.itemReproduktion, Me.itemNachweistyp, Me.itemQuartier, Me.itemHabitat, Me.itemBiotop, Me.itemZustand, Me.spaceWiederfund})
        Me.grpWiederfund.Location = New System.Drawing.Point(0, 0)
        Me.grpWiederfund.Name = "grpWiederfund"
        Me.grpWiederfund.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpWiederfund.OptionsTableLayoutItem.RowIndex = 0
        Me.grpWiederfund.Size = New System.Drawing.Size(456, 453)
        Me.grpWiederfund.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 14, 2, 2)
        Me.grpWiederfund.Text = "Daten zum Wiederfund"
        '
        'itemRingnummer
        '
        Me.itemRingnummer.Control = Me.txtRingnummer
        Me.itemRingnummer.Location = New System.Drawing.Point(0, 0)
        Me.itemRingnummer.Name = "itemRingnummer"
        Me.itemRingnummer.Size = New System.Drawing.Size(432, 26)
        Me.itemRingnummer.Text = "&Ringnummer"
        '
        'itemBeringer
        '
        Me.itemBeringer.Control = Me.txtBeringer
        Me.itemBeringer.Location = New System.Drawing.Point(0, 26)
        Me.itemBeringer.Name = "itemBeringer"
        Me.itemBeringer.Size = New System.Drawing.Size(432, 26)
        Me.itemBeringer.Text = "&Beobachter"
        '
        'itemOrt
        '
        Me.itemOrt.Control = Me.txtOrt
        Me.itemOrt.Location = New System.Drawing.Point(0, 52)
        Me.itemOrt.Name = "itemOrt"
        Me.itemOrt.Size = New System.Drawing.Size(432, 26)
        Me.itemOrt.Text = "&Wiederfundort"
        '
        'itemBeringungsdatum
        '
        Me.itemBeringungsdatum.Control = Me.txtBeringungsdatum
        Me.itemBeringungsdatum.Location = New System.Drawing.Point(0, 78)
        Me.itemBeringungsdatum.Name = "itemBeringungsdatum"
        Me.itemBeringungsdatum.Size = New System.Drawing.Size(432, 26)
        Me.itemBeringungsdatum.Text = "Wiederfund&datum"
        '
        'itemArt
        '
        Me.itemArt.Control = Me.txtArt
        Me.itemArt.Location = New System.Drawing.Point(0, 104)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(432, 26)
        Me.itemArt.Text = "&Fledermausart"
        '
        'itemGeschlecht
        '
        Me.itemGeschlecht.Control = Me.txtGeschlecht
        Me.itemGeschlecht.Location = New System.Drawing.Point(0, 130)
        Me.itemGeschlecht.Name = "itemGeschlecht"
        Me.itemGeschlecht.Size = New System.Drawing.Size(432, 26)
        Me.itemGeschlecht.Text = "&Geschlecht"
        '
        'itemAlter
        '
        Me.itemAlter.Control = Me.txtAlter
        Me.itemAlter.Location = New System.Drawing.Point(0, 156)
        Me.itemAlter.Name = "itemAlter"
        Me.itemAlter.Size = New System.Drawing.Size(432, 26)
        Me.itemAlter.Text = "A&lter"
        '
        'itemMasse
        '
        Me.itemMasse.Control = Me.txtMasse
        Me.itemMasse.Location = New System.Drawing.Point(0, 182)
        Me.itemMasse.Name = "itemMasse"
        Me.itemMasse.Size = New System.Drawing.Size(432, 26)
        Me.itemMasse.Text = "Ge&wicht"
        '
        'itemUnterarmlaenge
        '
        Me.itemUnterarmlaenge.Control = Me.txtUnterarmlaenge
        Me.itemUnterarmlaenge.Location = New System.Drawing.Point(0, 208)
        Me.itemUnterarmlaenge.Name = "itemUnterarmlaenge"
        Me.itemUnterarmlaenge.Size = New System.Drawing.Size(432, 26)
        Me.itemUnterarmlaenge.Text = "Länge &Unterarm"
        '
        'itemLaenge5Finger
        '
        Me.itemLaenge5Finger.Control = Me.txtLaenge5Finger
        Me.itemLaenge5Finger.Location = New System.Drawing.Point(0, 234)
        Me.itemLaenge5Finger.Name = "itemLaenge5Finger"
        Me.itemLaenge5Finger.Size = New System.Drawing.Size(432, 26)
        Me.itemLaenge5Finger.Text = "Länge &5. Finger"
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.txtReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 260)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(432, 26)
        Me.itemReproduktion.Text = "Re&produktion"
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.txtNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 286)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.Size = New System.Drawing.Size(432, 26)
        Me.itemNachweistyp.Text = "&Nachweistyp"
        '
        'itemQuartier
        '
        Me.itemQuartier.Control = Me.txtQuartier
        Me.itemQuartier.Location = New System.Drawing.Point(0, 312)
        Me.itemQuartier.Name = "itemQuartier"
        Me.itemQuartier.Size = New System.Drawing.Size(432, 26)
        Me.itemQuartier.Text = "&Quartiertyp"
        '
        'itemHabitat
        '
        Me.itemHabitat.Control = Me.txtHabitat
        Me.itemHabitat.Location = New System.Drawing.Point(0, 338)
        Me.itemHabitat.Name = "itemHabitat"
        Me.itemHabitat.Size = New System.Drawing.Size(432, 26)
        Me.itemHabitat.Text = "&Habitat"
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.txtBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 364)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.Size = New System.Drawing.Size(432, 26)
        Me.itemBiotop.Text = "B&iotop"
        '
        'itemZustand
        '
        Me.itemZustand.Control = Me.txtZustand
        Me.itemZustand.Location = New System.Drawing.Point(0, 390)
        Me.itemZustand.Name = "itemZustand"
        Me.itemZustand.Size = New System.Drawing.Size(432, 26)
        Me.itemZustand.Text = "&Zustand"
        '
        'spaceWiederfund
        '
        Me.spaceWiederfund.AllowHotTrack = False
        Me.spaceWiederfund.Location = New System.Drawing.Point(0, 416)
        Me.spaceWiederfund.Name = "spaceWiederfund"
        Me.spaceWiederfund.Size = New System.Drawing.Size(432, 10)
        '
        'grpRechts
        '
        Me.grpRechts.GroupBordersVisible = False
        Me.grpRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRingverletzung, Me.grpSonstige})
        Me.grpRechts.Location = New System.Drawing.Point(456, 0)
        Me.grpRechts.Name = "grpRechts"
        Me.grpRechts.OptionsTableLayoutItem.ColumnIndex = 1
        Me.grpRechts.OptionsTableLayoutItem.RowIndex = 0
        Me.grpRechts.Size = New System.Drawing.Size(457, 453)
        Me.grpRechts.Spacing = New DevExpress.XtraLayout.Utils.Padding(8, 2, 2, 2)
        Me.grpRechts.TextVisible = False
        '
        'grpRingverletzung
        '
        Me.grpRingverletzung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVerletzung, Me.itemKoerperseite, Me.itemAktuellerZustand})
        Me.grpRingverletzung.Location = New System.Drawing.Point(0, 0)
        Me.grpRingverletzung.Name = "grpRingverletzung"
        Me.grpRingverletzung.Size = New System.Drawing.Size(461, 102)
        Me.grpRingverletzung.Text = "Daten zur Ringverletzung"
        '
        'itemVerletzung
        '
        Me.itemVerletzung.Control = Me.txtVerletzung
        Me.itemVerletzung.Location = New System.Drawing.Point(0, 0)
        Me.itemVerletzung.Name = "itemVerletzung"
        Me.itemVerletzung.Size = New System.Drawing.Size(437, 26)
        Me.itemVerletzung.Text = "Ring&verletzung"
        '
        'itemKoerperseite
        '
        Me.itemKoerperseite.Control = Me.txtKoerperseite
        Me.itemKoerperseite.Location = New System.Drawing.Point(0, 26)
        Me.itemKoerperseite.Name = "itemKoerperseite"
        Me.itemKoerperseite.Size = New System.Drawing.Size(437, 26)
        Me.itemKoerperseite.Text = "&Körperseite"
        '
        'itemAktuellerZustand
        '
        Me.itemAktuellerZustand.Control = Me.txtAktuellerZustand
        Me.itemAktuellerZustand.Location = New System.Drawing.Point(0, 52)
        Me.itemAktuellerZustand.Name = "itemAktuellerZustand"
        Me.itemAktuellerZustand.Size = New System.Drawing.Size(437, 26)
        Me.itemAktuellerZustand.Text = "Aktueller Zus&tand"
        '
        'grpSonstige
        '
        Me.grpSonstige.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUnklareMeldung, Me.itemKarteSended, Me.itemBemerkung})
        Me.grpSonstige.Location = New System.Drawing.Point(0, 102)
        Me.grpSonstige.Name = "grpSonstige"
        Me.grpSonstige.Size = New System.Drawing.Size(461, 351)
        Me.grpSonstige.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 2, 10, 2)
        Me.grpSonstige.Text = "Sonstige Daten"
        '
        'itemUnklareMeldung
        '
        Me.itemUnklareMeldung.Control = Me.txtUnklareMeldung
        Me.itemUnklareMeldung.Location = New System.Drawing.Point(0, 0)
        Me.itemUnklareMeldung.Name = "itemUnklareMeldung"
        Me.itemUnklareMeldung.Size = New System.Drawing.Size(437, 26)
        Me.itemUnklareMeldung.Text = "Unklare &Meldung"
        '
        'itemKarteSended
        '
        Me.itemKarteSended.Control = Me.txtKarteSended
        Me.itemKarteSended.Location = New System.Drawing.Point(0, 26)
        Me.itemKarteSended.Name = "itemKarteSended"
        Me.itemKarteSended.Size = New System.Drawing.Size(437, 26)
        Me.itemKarteSended.Text = "Karte ge&sendet"
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.txtBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 52)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(437, 263)
        Me.itemBemerkung.Text = "Bem&erkung"
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Schaltflächen des Dialogs."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 473)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(937, 42)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditWiederfund
        '
        Me.AutoAcceptButton = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(937, 515)
        Me.Controls.Add(Me.LayoutMain)
        Me.Controls.Add(Me.FormFooter)
        Me.IconOptions.ShowIcon = False
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditWiederfund"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wiederfund erfassen"
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKarteSended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUnklareMeldung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSonstige, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAktuellerZustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoerperseite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerletzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRingverletzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHabitat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLaenge5Finger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUnterarmlaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAlter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeschlecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKarteSended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnklareMeldung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAktuellerZustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKoerperseite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVerletzung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZustand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHabitat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQuartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLaenge5Finger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnterarmlaenge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAlter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGeschlecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeringungsdatum.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeringungsdatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeringer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpWiederfund As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtRingnummer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeringer As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBeringer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtOrt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemOrt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBeringungsdatum As DevExpress.XtraEditors.DateEdit
    Friend WithEvents itemBeringungsdatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArt As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtGeschlecht As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemGeschlecht As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAlter As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAlter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtMasse As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemMasse As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUnterarmlaenge As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemUnterarmlaenge As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtLaenge5Finger As Standard.Controls.DevEx.EingabeText
    Friend WithEvents itemLaenge5Finger As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtReproduktion As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtNachweistyp As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtQuartier As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemQuartier As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtHabitat As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemHabitat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBiotop As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtZustand As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemZustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceWiederfund As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpRechts As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpRingverletzung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtVerletzung As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemVerletzung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKoerperseite As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemKoerperseite As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtAktuellerZustand As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemAktuellerZustand As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpSonstige As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtUnklareMeldung As Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents itemUnklareMeldung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtKarteSended As Standard.Controls.DevEx.Eingabe
    Friend WithEvents itemKarteSended As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtBemerkung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter

End Class

End Namespace
