Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiSearchDuplicate
    Inherits Global.NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <Global.System.Diagnostics.DebuggerNonUserCode()>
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
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New Global.NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Duplikatsuche = New DevExpress.XtraWizard.WizardPage()
        Me.lcDuplikatsuche = New DevExpress.XtraLayout.LayoutControl()
        Me.chkArt = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOrtsbezeichnung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkKoordinaten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMTB = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMTBQ = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRaster = New DevExpress.XtraEditors.CheckEdit()
        Me.chkToleranz = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRegion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBiotop = New DevExpress.XtraEditors.CheckEdit()
        Me.chkRingnummer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDatum = New DevExpress.XtraEditors.CheckEdit()
        Me.chkMonat = New DevExpress.XtraEditors.CheckEdit()
        Me.chkJahr = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBestimmer = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSammlung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuelle = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNachweistyp = New DevExpress.XtraEditors.CheckEdit()
        Me.chkVerhalten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkReproduktion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAnzahl_Min = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAnzahl_Max = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEinheit = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBemerkung = New DevExpress.XtraEditors.CheckEdit()
        Me.txtSQL = New Global.NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.cboRoundCoords = New Global.NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootDuplikatsuche = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFeldauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSpalte1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSpalte2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSpalte3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSpalte4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemKoordinaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMTBQ = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRaster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemToleranz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMonat = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBestimmer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSammlung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweistyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemVerhalten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_Min = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahl_Max = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEinheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerSpalte4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpSQL = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSQL = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRoundCoords = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Duplikatsuche.SuspendLayout()
        CType(Me.lcDuplikatsuche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDuplikatsuche.SuspendLayout()
        CType(Me.chkArt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkKoordinaten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMTB.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMTBQ.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkToleranz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRegion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBiotop.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRingnummer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJahr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNachweistyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkVerhalten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnzahl_Min.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAnzahl_Max.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBemerkung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRoundCoords, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDuplikatsuche, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFeldauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSpalte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSpalte2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSpalte3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSpalte4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMTBQ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_Min, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahl_Max, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerSpalte4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRoundCoords, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für die Suche nach doppelten Datensätzen."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Duplikatsuche)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Duplikatsuche})
        Me.WizardControl.Size = New System.Drawing.Size(634, 508)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Duplikatsuche
        '
        Me.Page_Duplikatsuche.Controls.Add(Me.lcDuplikatsuche)
        Me.Page_Duplikatsuche.DescriptionText = "Bitte geben Sie die Felder an, die bei der Duplikatsuche verglichen werden sollen" &
    ". Geben Sie optional ein SQL-Statement an, um die Datenquelle einzuschränken."
        Me.Page_Duplikatsuche.Name = "Page_Duplikatsuche"
        Me.Page_Duplikatsuche.Size = New System.Drawing.Size(600, 341)
        Me.Page_Duplikatsuche.Text = "Vergleichsfelder"
        '
        'lcDuplikatsuche
        '
        Me.lcDuplikatsuche.Controls.Add(Me.chkArt)
        Me.lcDuplikatsuche.Controls.Add(Me.chkOrtsbezeichnung)
        Me.lcDuplikatsuche.Controls.Add(Me.chkKoordinaten)
        Me.lcDuplikatsuche.Controls.Add(Me.chkMTB)
        Me.lcDuplikatsuche.Controls.Add(Me.chkMTBQ)
        Me.lcDuplikatsuche.Controls.Add(Me.chkRaster)
        Me.lcDuplikatsuche.Controls.Add(Me.chkToleranz)
        Me.lcDuplikatsuche.Controls.Add(Me.chkRegion)
        Me.lcDuplikatsuche.Controls.Add(Me.chkBiotop)
        Me.lcDuplikatsuche.Controls.Add(Me.chkRingnummer)
        Me.lcDuplikatsuche.Controls.Add(Me.chkDatum)
        Me.lcDuplikatsuche.Controls.Add(Me.chkMonat)
        Me.lcDuplikatsuche.Controls.Add(Me.chkJahr)
        Me.lcDuplikatsuche.Controls.Add(Me.chkBeobachter)
        Me.lcDuplikatsuche.Controls.Add(Me.chkBestimmer)
        Me.lcDuplikatsuche.Controls.Add(Me.chkSammlung)
        Me.lcDuplikatsuche.Controls.Add(Me.chkHerkunft)
        Me.lcDuplikatsuche.Controls.Add(Me.chkQuelle)
        Me.lcDuplikatsuche.Controls.Add(Me.chkNachweistyp)
        Me.lcDuplikatsuche.Controls.Add(Me.chkVerhalten)
        Me.lcDuplikatsuche.Controls.Add(Me.chkReproduktion)
        Me.lcDuplikatsuche.Controls.Add(Me.chkAnzahl_Min)
        Me.lcDuplikatsuche.Controls.Add(Me.chkAnzahl_Max)
        Me.lcDuplikatsuche.Controls.Add(Me.chkEinheit)
        Me.lcDuplikatsuche.Controls.Add(Me.chkBemerkung)
        Me.lcDuplikatsuche.Controls.Add(Me.txtSQL)
        Me.lcDuplikatsuche.Controls.Add(Me.cboRoundCoords)
        Me.lcDuplikatsuche.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDuplikatsuche.Location = New System.Drawing.Point(0, 0)
        Me.lcDuplikatsuche.Name = "lcDuplikatsuche"
        Me.lcDuplikatsuche.Root = Me.rootDuplikatsuche
        Me.lcDuplikatsuche.Size = New System.Drawing.Size(600, 341)
        Me.lcDuplikatsuche.TabIndex = 0
        Me.lcDuplikatsuche.Text = "lcDuplikatsuche"
        '
        'chkArt
        '
        Me.chkArt.AccessibleDescription = "Vergleicht das Feld Art bei der Duplikatsuche."
        Me.chkArt.AccessibleName = "Art"
        Me.chkArt.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkArt.Location = New System.Drawing.Point(26, 38)
        Me.chkArt.Name = "chkArt"
        Me.chkArt.Properties.Caption = "Art"
        Me.chkArt.Size = New System.Drawing.Size(131, 20)
        Me.chkArt.StyleController = Me.lcDuplikatsuche
        Me.chkArt.Tag = "ID_Art"
        Me.chkArt.TabIndex = 0
        '
        'chkOrtsbezeichnung
        '
        Me.chkOrtsbezeichnung.AccessibleDescription = "Vergleicht das Feld Ortsbezeichnung bei der Duplikatsuche."
        Me.chkOrtsbezeichnung.AccessibleName = "Ortsbezeichnung"
        Me.chkOrtsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkOrtsbezeichnung.Location = New System.Drawing.Point(26, 63)
        Me.chkOrtsbezeichnung.Name = "chkOrtsbezeichnung"
        Me.chkOrtsbezeichnung.Properties.Caption = "Ortsbezeichnung"
        Me.chkOrtsbezeichnung.Size = New System.Drawing.Size(131, 20)
        Me.chkOrtsbezeichnung.StyleController = Me.lcDuplikatsuche
        Me.chkOrtsbezeichnung.Tag = "Ortsbezeichnung"
        Me.chkOrtsbezeichnung.TabIndex = 1
        '
        'chkKoordinaten
        '
        Me.chkKoordinaten.AccessibleDescription = "Vergleicht das Feld Koordinaten bei der Duplikatsuche."
        Me.chkKoordinaten.AccessibleName = "Koordinaten"
        Me.chkKoordinaten.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkKoordinaten.Location = New System.Drawing.Point(26, 88)
        Me.chkKoordinaten.Name = "chkKoordinaten"
        Me.chkKoordinaten.Properties.Caption = "Koordinaten"
        Me.chkKoordinaten.Size = New System.Drawing.Size(131, 20)
        Me.chkKoordinaten.StyleController = Me.lcDuplikatsuche
        Me.chkKoordinaten.Tag = "Koordinaten"
        Me.chkKoordinaten.TabIndex = 2
        '
        'chkMTB
        '
        Me.chkMTB.AccessibleDescription = "Vergleicht das Feld MTB bei der Duplikatsuche."
        Me.chkMTB.AccessibleName = "MTB"
        Me.chkMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMTB.Location = New System.Drawing.Point(26, 113)
        Me.chkMTB.Name = "chkMTB"
        Me.chkMTB.Properties.Caption = "MTB"
        Me.chkMTB.Size = New System.Drawing.Size(131, 20)
        Me.chkMTB.StyleController = Me.lcDuplikatsuche
        Me.chkMTB.Tag = "MTB"
        Me.chkMTB.TabIndex = 3
        '
        'chkMTBQ
        '
        Me.chkMTBQ.AccessibleDescription = "Vergleicht das Feld Quadrant bei der Duplikatsuche."
        Me.chkMTBQ.AccessibleName = "Quadrant"
        Me.chkMTBQ.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMTBQ.Location = New System.Drawing.Point(26, 138)
        Me.chkMTBQ.Name = "chkMTBQ"
        Me.chkMTBQ.Properties.Caption = "Quadrant"
        Me.chkMTBQ.Size = New System.Drawing.Size(131, 20)
        Me.chkMTBQ.StyleController = Me.lcDuplikatsuche
        Me.chkMTBQ.Tag = "MTBQ"
        Me.chkMTBQ.TabIndex = 4
        '
        'chkRaster
        '
        Me.chkRaster.AccessibleDescription = "Vergleicht das Feld Raster bei der Duplikatsuche."
        Me.chkRaster.AccessibleName = "Raster"
        Me.chkRaster.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkRaster.Location = New System.Drawing.Point(26, 163)
        Me.chkRaster.Name = "chkRaster"
        Me.chkRaster.Properties.Caption = "Raster"
        Me.chkRaster.Size = New System.Drawing.Size(131, 20)
        Me.chkRaster.StyleController = Me.lcDuplikatsuche
        Me.chkRaster.Tag = "Raster"
        Me.chkRaster.TabIndex = 5
        '
        'chkToleranz
        '
        Me.chkToleranz.AccessibleDescription = "Vergleicht das Feld Toleranz bei der Duplikatsuche."
        Me.chkToleranz.AccessibleName = "Toleranz"
        Me.chkToleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkToleranz.Location = New System.Drawing.Point(26, 188)
        Me.chkToleranz.Name = "chkToleranz"
        Me.chkToleranz.Properties.Caption = "Toleranz"
        Me.chkToleranz.Size = New System.Drawing.Size(131, 20)
        Me.chkToleranz.StyleController = Me.lcDuplikatsuche
        Me.chkToleranz.Tag = "ID_Toleranz"
        Me.chkToleranz.TabIndex = 6
        '
        'chkRegion
        '
        Me.chkRegion.AccessibleDescription = "Vergleicht das Feld Region bei der Duplikatsuche."
        Me.chkRegion.AccessibleName = "Region"
        Me.chkRegion.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkRegion.Location = New System.Drawing.Point(165, 38)
        Me.chkRegion.Name = "chkRegion"
        Me.chkRegion.Properties.Caption = "Region"
        Me.chkRegion.Size = New System.Drawing.Size(131, 20)
        Me.chkRegion.StyleController = Me.lcDuplikatsuche
        Me.chkRegion.Tag = "Region"
        Me.chkRegion.TabIndex = 7
        '
        'chkBiotop
        '
        Me.chkBiotop.AccessibleDescription = "Vergleicht das Feld Biotop bei der Duplikatsuche."
        Me.chkBiotop.AccessibleName = "Biotop"
        Me.chkBiotop.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBiotop.Location = New System.Drawing.Point(165, 63)
        Me.chkBiotop.Name = "chkBiotop"
        Me.chkBiotop.Properties.Caption = "Biotop"
        Me.chkBiotop.Size = New System.Drawing.Size(131, 20)
        Me.chkBiotop.StyleController = Me.lcDuplikatsuche
        Me.chkBiotop.Tag = "Biotop"
        Me.chkBiotop.TabIndex = 8
        '
        'chkRingnummer
        '
        Me.chkRingnummer.AccessibleDescription = "Vergleicht das Feld Ringnummer bei der Duplikatsuche."
        Me.chkRingnummer.AccessibleName = "Ringnummer"
        Me.chkRingnummer.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkRingnummer.Location = New System.Drawing.Point(165, 88)
        Me.chkRingnummer.Name = "chkRingnummer"
        Me.chkRingnummer.Properties.Caption = "Ringnummer"
        Me.chkRingnummer.Size = New System.Drawing.Size(131, 20)
        Me.chkRingnummer.StyleController = Me.lcDuplikatsuche
        Me.chkRingnummer.Tag = "Ringnummer"
        Me.chkRingnummer.TabIndex = 9
        '
        'chkDatum
        '
        Me.chkDatum.AccessibleDescription = "Vergleicht das Feld Datum bei der Duplikatsuche."
        Me.chkDatum.AccessibleName = "Datum"
        Me.chkDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkDatum.Location = New System.Drawing.Point(165, 113)
        Me.chkDatum.Name = "chkDatum"
        Me.chkDatum.Properties.Caption = "Datum"
        Me.chkDatum.Size = New System.Drawing.Size(131, 20)
        Me.chkDatum.StyleController = Me.lcDuplikatsuche
        Me.chkDatum.Tag = "Datum"
        Me.chkDatum.TabIndex = 10
        '
        'chkMonat
        '
        Me.chkMonat.AccessibleDescription = "Vergleicht das Feld Monat bei der Duplikatsuche."
        Me.chkMonat.AccessibleName = "Monat"
        Me.chkMonat.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkMonat.Location = New System.Drawing.Point(165, 138)
        Me.chkMonat.Name = "chkMonat"
        Me.chkMonat.Properties.Caption = "Monat"
        Me.chkMonat.Size = New System.Drawing.Size(131, 20)
        Me.chkMonat.StyleController = Me.lcDuplikatsuche
        Me.chkMonat.Tag = "Monat"
        Me.chkMonat.TabIndex = 11
        '
        'chkJahr
        '
        Me.chkJahr.AccessibleDescription = "Vergleicht das Feld Jahr bei der Duplikatsuche."
        Me.chkJahr.AccessibleName = "Jahr"
        Me.chkJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkJahr.Location = New System.Drawing.Point(165, 163)
        Me.chkJahr.Name = "chkJahr"
        Me.chkJahr.Properties.Caption = "Jahr"
        Me.chkJahr.Size = New System.Drawing.Size(131, 20)
        Me.chkJahr.StyleController = Me.lcDuplikatsuche
        Me.chkJahr.Tag = "Jahr"
        Me.chkJahr.TabIndex = 12
        '
        'chkBeobachter
        '
        Me.chkBeobachter.AccessibleDescription = "Vergleicht das Feld Beobachter bei der Duplikatsuche."
        Me.chkBeobachter.AccessibleName = "Beobachter"
        Me.chkBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBeobachter.Location = New System.Drawing.Point(165, 188)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Properties.Caption = "Beobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(131, 20)
        Me.chkBeobachter.StyleController = Me.lcDuplikatsuche
        Me.chkBeobachter.Tag = "GUID_Beobachter"
        Me.chkBeobachter.TabIndex = 13
        '
        'chkBestimmer
        '
        Me.chkBestimmer.AccessibleDescription = "Vergleicht das Feld Bestimmer bei der Duplikatsuche."
        Me.chkBestimmer.AccessibleName = "Bestimmer"
        Me.chkBestimmer.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBestimmer.Location = New System.Drawing.Point(304, 38)
        Me.chkBestimmer.Name = "chkBestimmer"
        Me.chkBestimmer.Properties.Caption = "Bestimmer"
        Me.chkBestimmer.Size = New System.Drawing.Size(131, 20)
        Me.chkBestimmer.StyleController = Me.lcDuplikatsuche
        Me.chkBestimmer.Tag = "GUID_Bestimmer"
        Me.chkBestimmer.TabIndex = 14
        '
        'chkSammlung
        '
        Me.chkSammlung.AccessibleDescription = "Vergleicht das Feld Sammlung bei der Duplikatsuche."
        Me.chkSammlung.AccessibleName = "Sammlung"
        Me.chkSammlung.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkSammlung.Location = New System.Drawing.Point(304, 63)
        Me.chkSammlung.Name = "chkSammlung"
        Me.chkSammlung.Properties.Caption = "Sammlung"
        Me.chkSammlung.Size = New System.Drawing.Size(131, 20)
        Me.chkSammlung.StyleController = Me.lcDuplikatsuche
        Me.chkSammlung.Tag = "GUID_Sammlung"
        Me.chkSammlung.TabIndex = 15
        '
        'chkHerkunft
        '
        Me.chkHerkunft.AccessibleDescription = "Vergleicht das Feld Herkunft bei der Duplikatsuche."
        Me.chkHerkunft.AccessibleName = "Herkunft"
        Me.chkHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkHerkunft.Location = New System.Drawing.Point(304, 88)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Properties.Caption = "Herkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(131, 20)
        Me.chkHerkunft.StyleController = Me.lcDuplikatsuche
        Me.chkHerkunft.Tag = "GUID_Herkunft"
        Me.chkHerkunft.TabIndex = 16
        '
        'chkQuelle
        '
        Me.chkQuelle.AccessibleDescription = "Vergleicht das Feld Quelle bei der Duplikatsuche."
        Me.chkQuelle.AccessibleName = "Quelle"
        Me.chkQuelle.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkQuelle.Location = New System.Drawing.Point(304, 113)
        Me.chkQuelle.Name = "chkQuelle"
        Me.chkQuelle.Properties.Caption = "Quelle"
        Me.chkQuelle.Size = New System.Drawing.Size(131, 20)
        Me.chkQuelle.StyleController = Me.lcDuplikatsuche
        Me.chkQuelle.Tag = "Quelle"
        Me.chkQuelle.TabIndex = 17
        '
        'chkNachweistyp
        '
        Me.chkNachweistyp.AccessibleDescription = "Vergleicht das Feld Nachweistyp bei der Duplikatsuche."
        Me.chkNachweistyp.AccessibleName = "Nachweistyp"
        Me.chkNachweistyp.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkNachweistyp.Location = New System.Drawing.Point(304, 138)
        Me.chkNachweistyp.Name = "chkNachweistyp"
        Me.chkNachweistyp.Properties.Caption = "Nachweistyp"
        Me.chkNachweistyp.Size = New System.Drawing.Size(131, 20)
        Me.chkNachweistyp.StyleController = Me.lcDuplikatsuche
        Me.chkNachweistyp.Tag = "ID_Nachweistyp"
        Me.chkNachweistyp.TabIndex = 18
        '
        'chkVerhalten
        '
        Me.chkVerhalten.AccessibleDescription = "Vergleicht das Feld Verhalten bei der Duplikatsuche."
        Me.chkVerhalten.AccessibleName = "Verhalten"
        Me.chkVerhalten.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkVerhalten.Location = New System.Drawing.Point(304, 163)
        Me.chkVerhalten.Name = "chkVerhalten"
        Me.chkVerhalten.Properties.Caption = "Verhalten"
        Me.chkVerhalten.Size = New System.Drawing.Size(131, 20)
        Me.chkVerhalten.StyleController = Me.lcDuplikatsuche
        Me.chkVerhalten.Tag = "ID_Verhalten"
        Me.chkVerhalten.TabIndex = 19
        '
        'chkReproduktion
        '
        Me.chkReproduktion.AccessibleDescription = "Vergleicht das Feld Reproduktion bei der Duplikatsuche."
        Me.chkReproduktion.AccessibleName = "Reproduktion"
        Me.chkReproduktion.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkReproduktion.Location = New System.Drawing.Point(304, 188)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Properties.Caption = "Reproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(131, 20)
        Me.chkReproduktion.StyleController = Me.lcDuplikatsuche
        Me.chkReproduktion.Tag = "ID_Reproduktion"
        Me.chkReproduktion.TabIndex = 20
        '
        'chkAnzahl_Min
        '
        Me.chkAnzahl_Min.AccessibleDescription = "Vergleicht das Feld Anzahl (Min) bei der Duplikatsuche."
        Me.chkAnzahl_Min.AccessibleName = "Anzahl (Min)"
        Me.chkAnzahl_Min.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkAnzahl_Min.Location = New System.Drawing.Point(443, 38)
        Me.chkAnzahl_Min.Name = "chkAnzahl_Min"
        Me.chkAnzahl_Min.Properties.Caption = "Anzahl (Min)"
        Me.chkAnzahl_Min.Size = New System.Drawing.Size(131, 20)
        Me.chkAnzahl_Min.StyleController = Me.lcDuplikatsuche
        Me.chkAnzahl_Min.Tag = "Anzahl_Min"
        Me.chkAnzahl_Min.TabIndex = 21
        '
        'chkAnzahl_Max
        '
        Me.chkAnzahl_Max.AccessibleDescription = "Vergleicht das Feld Anzahl (Max) bei der Duplikatsuche."
        Me.chkAnzahl_Max.AccessibleName = "Anzahl (Max)"
        Me.chkAnzahl_Max.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkAnzahl_Max.Location = New System.Drawing.Point(443, 63)
        Me.chkAnzahl_Max.Name = "chkAnzahl_Max"
        Me.chkAnzahl_Max.Properties.Caption = "Anzahl (Max)"
        Me.chkAnzahl_Max.Size = New System.Drawing.Size(131, 20)
        Me.chkAnzahl_Max.StyleController = Me.lcDuplikatsuche
        Me.chkAnzahl_Max.Tag = "Anzahl_Max"
        Me.chkAnzahl_Max.TabIndex = 22
        '
        'chkEinheit
        '
        Me.chkEinheit.AccessibleDescription = "Vergleicht das Feld Einheit bei der Duplikatsuche."
        Me.chkEinheit.AccessibleName = "Einheit"
        Me.chkEinheit.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkEinheit.Location = New System.Drawing.Point(443, 88)
        Me.chkEinheit.Name = "chkEinheit"
        Me.chkEinheit.Properties.Caption = "Einheit"
        Me.chkEinheit.Size = New System.Drawing.Size(131, 20)
        Me.chkEinheit.StyleController = Me.lcDuplikatsuche
        Me.chkEinheit.Tag = "ID_Einheit"
        Me.chkEinheit.TabIndex = 23
        '
        'chkBemerkung
        '
        Me.chkBemerkung.AccessibleDescription = "Vergleicht das Feld Bemerkung bei der Duplikatsuche."
        Me.chkBemerkung.AccessibleName = "Bemerkung"
        Me.chkBemerkung.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBemerkung.Location = New System.Drawing.Point(443, 113)
        Me.chkBemerkung.Name = "chkBemerkung"
        Me.chkBemerkung.Properties.Caption = "Bemerkung"
        Me.chkBemerkung.Size = New System.Drawing.Size(131, 20)
        Me.chkBemerkung.StyleController = Me.lcDuplikatsuche
        Me.chkBemerkung.Tag = "Bemerkung"
        Me.chkBemerkung.TabIndex = 24
        '
        'txtSQL
        '
        Me.txtSQL.AccessibleDescription = "SQL-Bedingung, die die Datenquelle einschränkt."
        Me.txtSQL.AccessibleName = "SQL-Filter"
        Me.txtSQL.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtSQL.AllowedChars = ""
        Me.txtSQL.Location = New System.Drawing.Point(26, 240)
        Me.txtSQL.MaxLength = 0
        Me.txtSQL.Name = "txtSQL"
        Me.txtSQL.SelectOnFocus = True
        Me.txtSQL.Size = New System.Drawing.Size(548, 60)
        Me.txtSQL.TabIndex = 25
        Me.txtSQL.Value = ""
        '
        'cboRoundCoords
        '
        Me.cboRoundCoords.AccessibleDescription = "Anzahl der Nachkommastellen, auf die Koordinaten vor dem Vergleich gerundet werde" &
    "n."
        Me.cboRoundCoords.AccessibleName = "Koordinaten runden"
        Me.cboRoundCoords.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboRoundCoords.AllowedChars = ""
        Me.cboRoundCoords.Location = New System.Drawing.Point(238, 325)
        Me.cboRoundCoords.Name = "cboRoundCoords"
        Me.cboRoundCoords.SelectOnFocus = True
        Me.cboRoundCoords.Size = New System.Drawing.Size(336, 21)
        Me.cboRoundCoords.TabIndex = 26
        Me.cboRoundCoords.Type = Global.NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'rootDuplikatsuche
        '
        Me.rootDuplikatsuche.GroupBordersVisible = False
        Me.rootDuplikatsuche.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFeldauswahl, Me.grpSQL, Me.grpOptionen})
        Me.rootDuplikatsuche.Name = "rootDuplikatsuche"
        Me.rootDuplikatsuche.Size = New System.Drawing.Size(600, 341)
        Me.rootDuplikatsuche.TextVisible = False
        '
        'grpFeldauswahl
        '
        Me.grpFeldauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpSpalte1, Me.grpSpalte2, Me.grpSpalte3, Me.grpSpalte4})
        Me.grpFeldauswahl.Location = New System.Drawing.Point(0, 0)
        Me.grpFeldauswahl.Name = "grpFeldauswahl"
        Me.grpFeldauswahl.Size = New System.Drawing.Size(580, 200)
        Me.grpFeldauswahl.Text = "Feldauswahl"
        '
        'grpSpalte1
        '
        Me.grpSpalte1.GroupBordersVisible = False
        Me.grpSpalte1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArt, Me.itemOrtsbezeichnung, Me.itemKoordinaten, Me.itemMTB, Me.itemMTBQ, Me.itemRaster, Me.itemToleranz})
        Me.grpSpalte1.Location = New System.Drawing.Point(0, 0)
        Me.grpSpalte1.Name = "grpSpalte1"
        Me.grpSpalte1.Size = New System.Drawing.Size(139, 175)
        Me.grpSpalte1.TextVisible = False
        '
        'grpSpalte2
        '
        Me.grpSpalte2.GroupBordersVisible = False
        Me.grpSpalte2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRegion, Me.itemBiotop, Me.itemRingnummer, Me.itemDatum, Me.itemMonat, Me.itemJahr, Me.itemBeobachter})
        Me.grpSpalte2.Location = New System.Drawing.Point(139, 0)
        Me.grpSpalte2.Name = "grpSpalte2"
        Me.grpSpalte2.Size = New System.Drawing.Size(139, 175)
        Me.grpSpalte2.TextVisible = False
        '
        'grpSpalte3
        '
        Me.grpSpalte3.GroupBordersVisible = False
        Me.grpSpalte3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBestimmer, Me.itemSammlung, Me.itemHerkunft, Me.itemQuelle, Me.itemNachweistyp, Me.itemVerhalten, Me.itemReproduktion})
        Me.grpSpalte3.Location = New System.Drawing.Point(278, 0)
        Me.grpSpalte3.Name = "grpSpalte3"
        Me.grpSpalte3.Size = New System.Drawing.Size(139, 175)
        Me.grpSpalte3.TextVisible = False
        '
        'grpSpalte4
        '
        Me.grpSpalte4.GroupBordersVisible = False
        Me.grpSpalte4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzahl_Min, Me.itemAnzahl_Max, Me.itemEinheit, Me.itemBemerkung, Me.leerSpalte4})
        Me.grpSpalte4.Location = New System.Drawing.Point(417, 0)
        Me.grpSpalte4.Name = "grpSpalte4"
        Me.grpSpalte4.Size = New System.Drawing.Size(139, 175)
        Me.grpSpalte4.TextVisible = False
        '
        'itemArt
        '
        Me.itemArt.Control = Me.chkArt
        Me.itemArt.Location = New System.Drawing.Point(0, 0)
        Me.itemArt.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemArt.MinSize = New System.Drawing.Size(54, 25)
        Me.itemArt.Name = "itemArt"
        Me.itemArt.Size = New System.Drawing.Size(139, 25)
        Me.itemArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemArt.TextVisible = False
        '
        'itemOrtsbezeichnung
        '
        Me.itemOrtsbezeichnung.Control = Me.chkOrtsbezeichnung
        Me.itemOrtsbezeichnung.Location = New System.Drawing.Point(0, 25)
        Me.itemOrtsbezeichnung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOrtsbezeichnung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOrtsbezeichnung.Name = "itemOrtsbezeichnung"
        Me.itemOrtsbezeichnung.Size = New System.Drawing.Size(139, 25)
        Me.itemOrtsbezeichnung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOrtsbezeichnung.TextVisible = False
        '
        'itemKoordinaten
        '
        Me.itemKoordinaten.Control = Me.chkKoordinaten
        Me.itemKoordinaten.Location = New System.Drawing.Point(0, 50)
        Me.itemKoordinaten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemKoordinaten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemKoordinaten.Name = "itemKoordinaten"
        Me.itemKoordinaten.Size = New System.Drawing.Size(139, 25)
        Me.itemKoordinaten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemKoordinaten.TextVisible = False
        '
        'itemMTB
        '
        Me.itemMTB.Control = Me.chkMTB
        Me.itemMTB.Location = New System.Drawing.Point(0, 75)
        Me.itemMTB.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMTB.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMTB.Name = "itemMTB"
        Me.itemMTB.Size = New System.Drawing.Size(139, 25)
        Me.itemMTB.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMTB.TextVisible = False
        '
        'itemMTBQ
        '
        Me.itemMTBQ.Control = Me.chkMTBQ
        Me.itemMTBQ.Location = New System.Drawing.Point(0, 100)
        Me.itemMTBQ.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMTBQ.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMTBQ.Name = "itemMTBQ"
        Me.itemMTBQ.Size = New System.Drawing.Size(139, 25)
        Me.itemMTBQ.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMTBQ.TextVisible = False
        '
        'itemRaster
        '
        Me.itemRaster.Control = Me.chkRaster
        Me.itemRaster.Location = New System.Drawing.Point(0, 125)
        Me.itemRaster.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRaster.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRaster.Name = "itemRaster"
        Me.itemRaster.Size = New System.Drawing.Size(139, 25)
        Me.itemRaster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRaster.TextVisible = False
        '
        'itemToleranz
        '
        Me.itemToleranz.Control = Me.chkToleranz
        Me.itemToleranz.Location = New System.Drawing.Point(0, 150)
        Me.itemToleranz.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemToleranz.MinSize = New System.Drawing.Size(54, 25)
        Me.itemToleranz.Name = "itemToleranz"
        Me.itemToleranz.Size = New System.Drawing.Size(139, 25)
        Me.itemToleranz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemToleranz.TextVisible = False
        '
        'itemRegion
        '
        Me.itemRegion.Control = Me.chkRegion
        Me.itemRegion.Location = New System.Drawing.Point(0, 0)
        Me.itemRegion.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRegion.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRegion.Name = "itemRegion"
        Me.itemRegion.Size = New System.Drawing.Size(139, 25)
        Me.itemRegion.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRegion.TextVisible = False
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.chkBiotop
        Me.itemBiotop.Location = New System.Drawing.Point(0, 25)
        Me.itemBiotop.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBiotop.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.Size = New System.Drawing.Size(139, 25)
        Me.itemBiotop.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBiotop.TextVisible = False
        '
        'itemRingnummer
        '
        Me.itemRingnummer.Control = Me.chkRingnummer
        Me.itemRingnummer.Location = New System.Drawing.Point(0, 50)
        Me.itemRingnummer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRingnummer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRingnummer.Name = "itemRingnummer"
        Me.itemRingnummer.Size = New System.Drawing.Size(139, 25)
        Me.itemRingnummer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRingnummer.TextVisible = False
        '
        'itemDatum
        '
        Me.itemDatum.Control = Me.chkDatum
        Me.itemDatum.Location = New System.Drawing.Point(0, 75)
        Me.itemDatum.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDatum.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDatum.Name = "itemDatum"
        Me.itemDatum.Size = New System.Drawing.Size(139, 25)
        Me.itemDatum.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatum.TextVisible = False
        '
        'itemMonat
        '
        Me.itemMonat.Control = Me.chkMonat
        Me.itemMonat.Location = New System.Drawing.Point(0, 100)
        Me.itemMonat.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMonat.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMonat.Name = "itemMonat"
        Me.itemMonat.Size = New System.Drawing.Size(139, 25)
        Me.itemMonat.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMonat.TextVisible = False
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.chkJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 125)
        Me.itemJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(139, 25)
        Me.itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahr.TextVisible = False
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.chkBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 150)
        Me.itemBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(139, 25)
        Me.itemBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeobachter.TextVisible = False
        '
        'itemBestimmer
        '
        Me.itemBestimmer.Control = Me.chkBestimmer
        Me.itemBestimmer.Location = New System.Drawing.Point(0, 0)
        Me.itemBestimmer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBestimmer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBestimmer.Name = "itemBestimmer"
        Me.itemBestimmer.Size = New System.Drawing.Size(139, 25)
        Me.itemBestimmer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBestimmer.TextVisible = False
        '
        'itemSammlung
        '
        Me.itemSammlung.Control = Me.chkSammlung
        Me.itemSammlung.Location = New System.Drawing.Point(0, 25)
        Me.itemSammlung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSammlung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSammlung.Name = "itemSammlung"
        Me.itemSammlung.Size = New System.Drawing.Size(139, 25)
        Me.itemSammlung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSammlung.TextVisible = False
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.chkHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 50)
        Me.itemHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(139, 25)
        Me.itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHerkunft.TextVisible = False
        '
        'itemQuelle
        '
        Me.itemQuelle.Control = Me.chkQuelle
        Me.itemQuelle.Location = New System.Drawing.Point(0, 75)
        Me.itemQuelle.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemQuelle.MinSize = New System.Drawing.Size(54, 25)
        Me.itemQuelle.Name = "itemQuelle"
        Me.itemQuelle.Size = New System.Drawing.Size(139, 25)
        Me.itemQuelle.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemQuelle.TextVisible = False
        '
        'itemNachweistyp
        '
        Me.itemNachweistyp.Control = Me.chkNachweistyp
        Me.itemNachweistyp.Location = New System.Drawing.Point(0, 100)
        Me.itemNachweistyp.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNachweistyp.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNachweistyp.Name = "itemNachweistyp"
        Me.itemNachweistyp.Size = New System.Drawing.Size(139, 25)
        Me.itemNachweistyp.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNachweistyp.TextVisible = False
        '
        'itemVerhalten
        '
        Me.itemVerhalten.Control = Me.chkVerhalten
        Me.itemVerhalten.Location = New System.Drawing.Point(0, 125)
        Me.itemVerhalten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemVerhalten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemVerhalten.Name = "itemVerhalten"
        Me.itemVerhalten.Size = New System.Drawing.Size(139, 25)
        Me.itemVerhalten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemVerhalten.TextVisible = False
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.chkReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 150)
        Me.itemReproduktion.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemReproduktion.MinSize = New System.Drawing.Size(54, 25)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(139, 25)
        Me.itemReproduktion.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemReproduktion.TextVisible = False
        '
        'itemAnzahl_Min
        '
        Me.itemAnzahl_Min.Control = Me.chkAnzahl_Min
        Me.itemAnzahl_Min.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzahl_Min.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAnzahl_Min.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAnzahl_Min.Name = "itemAnzahl_Min"
        Me.itemAnzahl_Min.Size = New System.Drawing.Size(139, 25)
        Me.itemAnzahl_Min.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAnzahl_Min.TextVisible = False
        '
        'itemAnzahl_Max
        '
        Me.itemAnzahl_Max.Control = Me.chkAnzahl_Max
        Me.itemAnzahl_Max.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahl_Max.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAnzahl_Max.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAnzahl_Max.Name = "itemAnzahl_Max"
        Me.itemAnzahl_Max.Size = New System.Drawing.Size(139, 25)
        Me.itemAnzahl_Max.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAnzahl_Max.TextVisible = False
        '
        'itemEinheit
        '
        Me.itemEinheit.Control = Me.chkEinheit
        Me.itemEinheit.Location = New System.Drawing.Point(0, 50)
        Me.itemEinheit.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEinheit.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEinheit.Name = "itemEinheit"
        Me.itemEinheit.Size = New System.Drawing.Size(139, 25)
        Me.itemEinheit.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEinheit.TextVisible = False
        '
        'itemBemerkung
        '
        Me.itemBemerkung.Control = Me.chkBemerkung
        Me.itemBemerkung.Location = New System.Drawing.Point(0, 75)
        Me.itemBemerkung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBemerkung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBemerkung.Name = "itemBemerkung"
        Me.itemBemerkung.Size = New System.Drawing.Size(139, 25)
        Me.itemBemerkung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBemerkung.TextVisible = False
        '
        'leerSpalte4
        '
        Me.leerSpalte4.AllowHotTrack = False
        Me.leerSpalte4.Location = New System.Drawing.Point(0, 100)
        Me.leerSpalte4.Name = "leerSpalte4"
        Me.leerSpalte4.Size = New System.Drawing.Size(139, 75)
        '
        'grpSQL
        '
        Me.grpSQL.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSQL})
        Me.grpSQL.Location = New System.Drawing.Point(0, 200)
        Me.grpSQL.Name = "grpSQL"
        Me.grpSQL.Size = New System.Drawing.Size(580, 96)
        Me.grpSQL.Text = "Benutzerdefinierter SQL-Filter (optional)"
        '
        'itemSQL
        '
        Me.itemSQL.Control = Me.txtSQL
        Me.itemSQL.Location = New System.Drawing.Point(0, 0)
        Me.itemSQL.Name = "itemSQL"
        Me.itemSQL.Size = New System.Drawing.Size(556, 64)
        Me.itemSQL.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRoundCoords})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 296)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(580, 45)
        Me.grpOptionen.Text = "Weitere Optionen"
        '
        'itemRoundCoords
        '
        Me.itemRoundCoords.Control = Me.cboRoundCoords
        Me.itemRoundCoords.Location = New System.Drawing.Point(0, 0)
        Me.itemRoundCoords.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRoundCoords.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRoundCoords.Name = "itemRoundCoords"
        Me.itemRoundCoords.Size = New System.Drawing.Size(556, 25)
        Me.itemRoundCoords.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRoundCoords.Text = "&Koordinaten runden"
        '
        'frmAssiSearchDuplicate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 508)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiSearchDuplicate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplikatsuche"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Duplikatsuche.ResumeLayout(False)
        CType(Me.lcDuplikatsuche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDuplikatsuche.ResumeLayout(False)
        CType(Me.chkArt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkKoordinaten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMTB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMTBQ.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkToleranz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRegion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBiotop.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRingnummer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJahr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBestimmer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSammlung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNachweistyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVerhalten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnzahl_Min.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAnzahl_Max.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEinheit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBemerkung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRoundCoords, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDuplikatsuche, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFeldauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSpalte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSpalte2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSpalte3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSpalte4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemKoordinaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMTBQ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMonat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBestimmer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSammlung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweistyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerhalten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_Min, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahl_Max, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEinheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerSpalte4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRoundCoords, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Global.NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Duplikatsuche As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDuplikatsuche As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkArt As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkOrtsbezeichnung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkKoordinaten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMTB As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMTBQ As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRaster As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkToleranz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRegion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBiotop As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkRingnummer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDatum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkMonat As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkJahr As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBeobachter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBestimmer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSammlung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkHerkunft As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkQuelle As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkNachweistyp As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkVerhalten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkReproduktion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl_Min As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAnzahl_Max As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkEinheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBemerkung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtSQL As Global.NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents cboRoundCoords As Global.NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootDuplikatsuche As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFeldauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSpalte1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSpalte2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSpalte3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSpalte4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKoordinaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMTB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMTBQ As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRaster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemToleranz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMonat As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBestimmer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSammlung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerkunft As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemQuelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweistyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemVerhalten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemReproduktion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl_Min As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahl_Max As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEinheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerSpalte4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpSQL As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSQL As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemRoundCoords As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
