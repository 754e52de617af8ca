Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportOrnitho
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

    'Wird vom Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Zugangsdaten = New DevExpress.XtraWizard.WizardPage()
        Me.lcZugangsdaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtEMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.chkStoreLoginData = New DevExpress.XtraEditors.CheckEdit()
        Me.rootZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerZugangsdaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Importdatum = New DevExpress.XtraWizard.WizardPage()
        Me.lcImportdatum = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDatumStart = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtDatumEnde = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.lblHinweisDatum = New DevExpress.XtraEditors.LabelControl()
        Me.rootImportdatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpImportdatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerImportdatum = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Beobachter_Webservice = New DevExpress.XtraWizard.WizardPage()
        Me.lcBeobachterWebservice = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.rootBeobachterWebservice = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpBeobachterWebservice = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerBeobachterWebservice = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_XMLFile = New DevExpress.XtraWizard.WizardPage()
        Me.lcXMLFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.rootXMLFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpXMLFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerXMLFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Beobachter_XML = New DevExpress.XtraWizard.WizardPage()
        Me.lcBeobachterXML = New DevExpress.XtraLayout.LayoutControl()
        Me.DataGrid_ValueMapping = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.rootBeobachterXML = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpBeobachterXML = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemValueMapping = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Optionen = New DevExpress.XtraWizard.WizardPage()
        Me.lcOptionen = New DevExpress.XtraLayout.LayoutControl()
        Me.chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSplittDetails = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImportGemeindeZuOrtsbezeichnung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkImportKreisZuRegion = New DevExpress.XtraEditors.CheckEdit()
        Me.rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemChangedBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSplittDetails = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemImportGemeindeZuOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemImportKreisZuRegion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Zugangsdaten.SuspendLayout()
        CType(Me.lcZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcZugangsdaten.SuspendLayout()
        CType(Me.txtEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStoreLoginData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Importdatum.SuspendLayout()
        CType(Me.lcImportdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcImportdatum.SuspendLayout()
        CType(Me.txtDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootImportdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImportdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerImportdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Beobachter_Webservice.SuspendLayout()
        CType(Me.lcBeobachterWebservice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcBeobachterWebservice.SuspendLayout()
        CType(Me.txtBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootBeobachterWebservice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeobachterWebservice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerBeobachterWebservice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_XMLFile.SuspendLayout()
        CType(Me.lcXMLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcXMLFile.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootXMLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpXMLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerXMLFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Beobachter_XML.SuspendLayout()
        CType(Me.lcBeobachterXML, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcBeobachterXML.SuspendLayout()
        CType(Me.rootBeobachterXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeobachterXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOptionen.SuspendLayout()
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSplittDetails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportGemeindeZuOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkImportKreisZuRegion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSplittDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImportGemeindeZuOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemImportKreisZuRegion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_Zugangsdaten)
        Me.WizardControl.Controls.Add(Me.Page_Importdatum)
        Me.WizardControl.Controls.Add(Me.Page_Beobachter_Webservice)
        Me.WizardControl.Controls.Add(Me.Page_XMLFile)
        Me.WizardControl.Controls.Add(Me.Page_Beobachter_XML)
        Me.WizardControl.Controls.Add(Me.Page_Optionen)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Zugangsdaten, Me.Page_Importdatum, Me.Page_Beobachter_Webservice, Me.Page_XMLFile, Me.Page_Beobachter_XML, Me.Page_Optionen})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.Text = "Import aus dem Portal ornitho.de"
        '
        'Page_Zugangsdaten
        '
        Me.Page_Zugangsdaten.Controls.Add(Me.lcZugangsdaten)
        Me.Page_Zugangsdaten.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal ornitho.de an."
        Me.Page_Zugangsdaten.Name = "Page_Zugangsdaten"
        Me.Page_Zugangsdaten.Size = New System.Drawing.Size(666, 353)
        Me.Page_Zugangsdaten.Text = "Zugangsdaten"
        '
        'lcZugangsdaten
        '
        Me.lcZugangsdaten.Controls.Add(Me.txtEMail)
        Me.lcZugangsdaten.Controls.Add(Me.txtPassword)
        Me.lcZugangsdaten.Controls.Add(Me.chkStoreLoginData)
        Me.lcZugangsdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcZugangsdaten.Location = New System.Drawing.Point(0, 0)
        Me.lcZugangsdaten.Name = "lcZugangsdaten"
        Me.lcZugangsdaten.Root = Me.rootZugangsdaten
        Me.lcZugangsdaten.Size = New System.Drawing.Size(666, 353)
        Me.lcZugangsdaten.TabIndex = 0
        Me.lcZugangsdaten.Text = "lcZugangsdaten"
        '
        'txtEMail
        '
        Me.txtEMail.AccessibleDescription = "Die E-Mail-Adresse, mit der Sie sich bei ornitho.de anmelden."
        Me.txtEMail.AccessibleName = "E-Mail-Adresse"
        Me.txtEMail.Location = New System.Drawing.Point(126, 44)
        Me.txtEMail.Name = "txtEMail"
        Me.txtEMail.Size = New System.Drawing.Size(520, 20)
        Me.txtEMail.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Das Kennwort, mit dem Sie sich bei ornitho.de anmelden."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.Location = New System.Drawing.Point(126, 69)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(520, 20)
        Me.txtPassword.TabIndex = 1
        '
        'chkStoreLoginData
        '
        Me.chkStoreLoginData.AccessibleDescription = "Legt fest, ob E-Mail-Adresse und Kennwort für das nächste Mal gemerkt werden."
        Me.chkStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        Me.chkStoreLoginData.Location = New System.Drawing.Point(126, 94)
        Me.chkStoreLoginData.Name = "chkStoreLoginData"
        Me.chkStoreLoginData.Properties.Caption = "Zugangsdaten &speichern"
        Me.chkStoreLoginData.Size = New System.Drawing.Size(520, 20)
        Me.chkStoreLoginData.TabIndex = 2
        '
        'rootZugangsdaten
        '
        Me.rootZugangsdaten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootZugangsdaten.GroupBordersVisible = False
        Me.rootZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZugangsdaten})
        Me.rootZugangsdaten.Name = "rootZugangsdaten"
        Me.rootZugangsdaten.Size = New System.Drawing.Size(666, 353)
        Me.rootZugangsdaten.TextVisible = False
        '
        'grpZugangsdaten
        '
        Me.grpZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEMail, Me.itemPassword, Me.itemStoreLoginData, Me.leerZugangsdaten})
        Me.grpZugangsdaten.Location = New System.Drawing.Point(0, 0)
        Me.grpZugangsdaten.Name = "grpZugangsdaten"
        Me.grpZugangsdaten.Size = New System.Drawing.Size(646, 333)
        Me.grpZugangsdaten.Text = "Zugangsdaten zum Portal ornitho.de"
        '
        'itemEMail
        '
        Me.itemEMail.Control = Me.txtEMail
        Me.itemEMail.Location = New System.Drawing.Point(0, 0)
        Me.itemEMail.Name = "itemEMail"
        Me.itemEMail.Size = New System.Drawing.Size(622, 25)
        Me.itemEMail.Text = "&E-Mail-Adresse"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(622, 25)
        Me.itemPassword.Text = "&Kennwort"
        '
        'itemStoreLoginData
        '
        Me.itemStoreLoginData.Control = Me.chkStoreLoginData
        Me.itemStoreLoginData.Location = New System.Drawing.Point(0, 50)
        Me.itemStoreLoginData.Name = "itemStoreLoginData"
        Me.itemStoreLoginData.Size = New System.Drawing.Size(622, 25)
        Me.itemStoreLoginData.Text = " "
        '
        'leerZugangsdaten
        '
        Me.leerZugangsdaten.AllowHotTrack = False
        Me.leerZugangsdaten.Location = New System.Drawing.Point(0, 75)
        Me.leerZugangsdaten.Name = "leerZugangsdaten"
        Me.leerZugangsdaten.Size = New System.Drawing.Size(622, 226)
        '
        'Page_Importdatum
        '
        Me.Page_Importdatum.Controls.Add(Me.lcImportdatum)
        Me.Page_Importdatum.DescriptionText = "Schränken Sie die zu importierenden Daten ein."
        Me.Page_Importdatum.Name = "Page_Importdatum"
        Me.Page_Importdatum.Size = New System.Drawing.Size(666, 353)
        Me.Page_Importdatum.Text = "Importdaten"
        '
        'lcImportdatum
        '
        Me.lcImportdatum.Controls.Add(Me.txtDatumStart)
        Me.lcImportdatum.Controls.Add(Me.txtDatumEnde)
        Me.lcImportdatum.Controls.Add(Me.lblHinweisDatum)
        Me.lcImportdatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcImportdatum.Location = New System.Drawing.Point(0, 0)
        Me.lcImportdatum.Name = "lcImportdatum"
        Me.lcImportdatum.Root = Me.rootImportdatum
        Me.lcImportdatum.Size = New System.Drawing.Size(666, 353)
        Me.lcImportdatum.TabIndex = 0
        Me.lcImportdatum.Text = "lcImportdatum"
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleDescription = "Erstes Beobachtungsdatum, das importiert wird."
        Me.txtDatumStart.AccessibleName = "Startdatum"
        Me.txtDatumStart.AllowedChars = "0123456789."
        Me.txtDatumStart.Location = New System.Drawing.Point(96, 44)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.Size = New System.Drawing.Size(550, 20)
        Me.txtDatumStart.TabIndex = 0
        Me.txtDatumStart.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Datum
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleDescription = "Letztes Beobachtungsdatum, das importiert wird."
        Me.txtDatumEnde.AccessibleName = "Enddatum"
        Me.txtDatumEnde.AllowedChars = "0123456789."
        Me.txtDatumEnde.Location = New System.Drawing.Point(96, 69)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.Size = New System.Drawing.Size(550, 20)
        Me.txtDatumEnde.TabIndex = 1
        Me.txtDatumEnde.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Datum
        '
        'lblHinweisDatum
        '
        Me.lblHinweisDatum.AccessibleDescription = "Erläuterung, wie der Datumsbereich ausgelegt wird."
        Me.lblHinweisDatum.AccessibleName = "Hinweis zum Datumsbereich"
        Me.lblHinweisDatum.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisDatum.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblHinweisDatum.Location = New System.Drawing.Point(24, 94)
        Me.lblHinweisDatum.Name = "lblHinweisDatum"
        Me.lblHinweisDatum.Size = New System.Drawing.Size(622, 116)
        Me.lblHinweisDatum.TabIndex = 2
        '
        'rootImportdatum
        '
        Me.rootImportdatum.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootImportdatum.GroupBordersVisible = False
        Me.rootImportdatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpImportdatum})
        Me.rootImportdatum.Name = "rootImportdatum"
        Me.rootImportdatum.Size = New System.Drawing.Size(666, 353)
        Me.rootImportdatum.TextVisible = False
        '
        'grpImportdatum
        '
        Me.grpImportdatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatumStart, Me.itemDatumEnde, Me.itemHinweisDatum, Me.leerImportdatum})
        Me.grpImportdatum.Location = New System.Drawing.Point(0, 0)
        Me.grpImportdatum.Name = "grpImportdatum"
        Me.grpImportdatum.Size = New System.Drawing.Size(646, 333)
        Me.grpImportdatum.Text = "Importdaten einschränken"
        '
        'itemDatumStart
        '
        Me.itemDatumStart.Control = Me.txtDatumStart
        Me.itemDatumStart.Location = New System.Drawing.Point(0, 0)
        Me.itemDatumStart.Name = "itemDatumStart"
        Me.itemDatumStart.Size = New System.Drawing.Size(622, 25)
        Me.itemDatumStart.Text = "&Startdatum"
        '
        'itemDatumEnde
        '
        Me.itemDatumEnde.Control = Me.txtDatumEnde
        Me.itemDatumEnde.Location = New System.Drawing.Point(0, 25)
        Me.itemDatumEnde.Name = "itemDatumEnde"
        Me.itemDatumEnde.Size = New System.Drawing.Size(622, 25)
        Me.itemDatumEnde.Text = "&Enddatum"
        '
        'itemHinweisDatum
        '
        Me.itemHinweisDatum.Control = Me.lblHinweisDatum
        Me.itemHinweisDatum.Location = New System.Drawing.Point(0, 50)
        Me.itemHinweisDatum.Name = "itemHinweisDatum"
        Me.itemHinweisDatum.Size = New System.Drawing.Size(622, 120)
        Me.itemHinweisDatum.TextVisible = False
        '
        'leerImportdatum
        '
        Me.leerImportdatum.AllowHotTrack = False
        Me.leerImportdatum.Location = New System.Drawing.Point(0, 170)
        Me.leerImportdatum.Name = "leerImportdatum"
        Me.leerImportdatum.Size = New System.Drawing.Size(622, 131)
        '
        'Page_Beobachter_Webservice
        '
        Me.Page_Beobachter_Webservice.Controls.Add(Me.lcBeobachterWebservice)
        Me.Page_Beobachter_Webservice.DescriptionText = "Wählen Sie einen Beobachter für die Importdaten aus."
        Me.Page_Beobachter_Webservice.Name = "Page_Beobachter_Webservice"
        Me.Page_Beobachter_Webservice.Size = New System.Drawing.Size(666, 353)
        Me.Page_Beobachter_Webservice.Text = "Beobachter"
        '
        'lcBeobachterWebservice
        '
        Me.lcBeobachterWebservice.Controls.Add(Me.txtBeobachter)
        Me.lcBeobachterWebservice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcBeobachterWebservice.Location = New System.Drawing.Point(0, 0)
        Me.lcBeobachterWebservice.Name = "lcBeobachterWebservice"
        Me.lcBeobachterWebservice.Root = Me.rootBeobachterWebservice
        Me.lcBeobachterWebservice.Size = New System.Drawing.Size(666, 353)
        Me.lcBeobachterWebservice.TabIndex = 0
        Me.lcBeobachterWebservice.Text = "lcBeobachterWebservice"
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Der Beobachter, dem die importierten Daten zugeordnet werden."
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.Location = New System.Drawing.Point(150, 44)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.Size = New System.Drawing.Size(496, 20)
        Me.txtBeobachter.TabIndex = 0
        '
        'rootBeobachterWebservice
        '
        Me.rootBeobachterWebservice.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootBeobachterWebservice.GroupBordersVisible = False
        Me.rootBeobachterWebservice.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBeobachterWebservice})
        Me.rootBeobachterWebservice.Name = "rootBeobachterWebservice"
        Me.rootBeobachterWebservice.Size = New System.Drawing.Size(666, 353)
        Me.rootBeobachterWebservice.TextVisible = False
        '
        'grpBeobachterWebservice
        '
        Me.grpBeobachterWebservice.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeobachter, Me.leerBeobachterWebservice})
        Me.grpBeobachterWebservice.Location = New System.Drawing.Point(0, 0)
        Me.grpBeobachterWebservice.Name = "grpBeobachterWebservice"
        Me.grpBeobachterWebservice.Size = New System.Drawing.Size(646, 333)
        Me.grpBeobachterWebservice.Text = "Beobachter zuordnen"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(622, 25)
        Me.itemBeobachter.Text = "&Beobachter zuordnen"
        '
        'leerBeobachterWebservice
        '
        Me.leerBeobachterWebservice.AllowHotTrack = False
        Me.leerBeobachterWebservice.Location = New System.Drawing.Point(0, 25)
        Me.leerBeobachterWebservice.Name = "leerBeobachterWebservice"
        Me.leerBeobachterWebservice.Size = New System.Drawing.Size(622, 276)
        '
        'Page_XMLFile
        '
        Me.Page_XMLFile.Controls.Add(Me.lcXMLFile)
        Me.Page_XMLFile.DescriptionText = "Geben Sie die zu importierende Datei aus dem Portal ornitho.de an."
        Me.Page_XMLFile.Name = "Page_XMLFile"
        Me.Page_XMLFile.Size = New System.Drawing.Size(666, 353)
        Me.Page_XMLFile.Text = "XML-Datei"
        '
        'lcXMLFile
        '
        Me.lcXMLFile.Controls.Add(Me.txtFileName)
        Me.lcXMLFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcXMLFile.Location = New System.Drawing.Point(0, 0)
        Me.lcXMLFile.Name = "lcXMLFile"
        Me.lcXMLFile.Root = Me.rootXMLFile
        Me.lcXMLFile.Size = New System.Drawing.Size(666, 353)
        Me.lcXMLFile.TabIndex = 0
        Me.lcXMLFile.Text = "lcXMLFile"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Die XML-Datei aus dem Portal ornitho.de, die eingelesen wird."
        Me.txtFileName.AccessibleName = "XML-Datei"
        Me.txtFileName.Location = New System.Drawing.Point(84, 44)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(562, 20)
        Me.txtFileName.TabIndex = 0
        '
        'rootXMLFile
        '
        Me.rootXMLFile.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootXMLFile.GroupBordersVisible = False
        Me.rootXMLFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpXMLFile})
        Me.rootXMLFile.Name = "rootXMLFile"
        Me.rootXMLFile.Size = New System.Drawing.Size(666, 353)
        Me.rootXMLFile.TextVisible = False
        '
        'grpXMLFile
        '
        Me.grpXMLFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerXMLFile})
        Me.grpXMLFile.Location = New System.Drawing.Point(0, 0)
        Me.grpXMLFile.Name = "grpXMLFile"
        Me.grpXMLFile.Size = New System.Drawing.Size(646, 333)
        Me.grpXMLFile.Text = "XML-Datei aus dem Portal ornitho.de"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(622, 25)
        Me.itemFileName.Text = "&XML-Datei"
        '
        'leerXMLFile
        '
        Me.leerXMLFile.AllowHotTrack = False
        Me.leerXMLFile.Location = New System.Drawing.Point(0, 25)
        Me.leerXMLFile.Name = "leerXMLFile"
        Me.leerXMLFile.Size = New System.Drawing.Size(622, 276)
        '
        'Page_Beobachter_XML
        '
        Me.Page_Beobachter_XML.Controls.Add(Me.lcBeobachterXML)
        Me.Page_Beobachter_XML.DescriptionText = "Legen Sie die Zuordnung für Beobachter aus der Importdatei fest."
        Me.Page_Beobachter_XML.Name = "Page_Beobachter_XML"
        Me.Page_Beobachter_XML.Size = New System.Drawing.Size(666, 353)
        Me.Page_Beobachter_XML.Text = "Beobachter"
        '
        'lcBeobachterXML
        '
        Me.lcBeobachterXML.Controls.Add(Me.DataGrid_ValueMapping)
        Me.lcBeobachterXML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcBeobachterXML.Location = New System.Drawing.Point(0, 0)
        Me.lcBeobachterXML.Name = "lcBeobachterXML"
        Me.lcBeobachterXML.Root = Me.rootBeobachterXML
        Me.lcBeobachterXML.Size = New System.Drawing.Size(666, 353)
        Me.lcBeobachterXML.TabIndex = 0
        Me.lcBeobachterXML.Text = "lcBeobachterXML"
        '
        'DataGrid_ValueMapping
        '
        Me.DataGrid_ValueMapping.AccessibleDescription = "Die Beobachter der Importdatei und die Zuordnung nach MultiBaseCS."
        Me.DataGrid_ValueMapping.AccessibleName = "Beobachterzuordnung"
        Me.DataGrid_ValueMapping.Location = New System.Drawing.Point(24, 76)
        Me.DataGrid_ValueMapping.Name = "DataGrid_ValueMapping"
        Me.DataGrid_ValueMapping.Size = New System.Drawing.Size(622, 253)
        Me.DataGrid_ValueMapping.TabIndex = 2
        '
        'rootBeobachterXML
        '
        Me.rootBeobachterXML.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootBeobachterXML.GroupBordersVisible = False
        Me.rootBeobachterXML.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBeobachterXML})
        Me.rootBeobachterXML.Name = "rootBeobachterXML"
        Me.rootBeobachterXML.Size = New System.Drawing.Size(666, 353)
        Me.rootBeobachterXML.TextVisible = False
        '
        'grpBeobachterXML
        '
        Me.grpBeobachterXML.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemValueMapping})
        Me.grpBeobachterXML.Location = New System.Drawing.Point(0, 0)
        Me.grpBeobachterXML.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBeobachterXML.Name = "grpBeobachterXML"
        Me.grpBeobachterXML.Size = New System.Drawing.Size(646, 333)
        Me.grpBeobachterXML.Text = "Beobachter zuordnen"
        '
        'itemValueMapping
        '
        Me.itemValueMapping.Control = Me.DataGrid_ValueMapping
        Me.itemValueMapping.Location = New System.Drawing.Point(0, 0)
        Me.itemValueMapping.Name = "itemValueMapping"
        Me.itemValueMapping.Size = New System.Drawing.Size(622, 269)
        Me.itemValueMapping.TextVisible = False
        '
        'Page_Optionen
        '
        Me.Page_Optionen.Controls.Add(Me.lcOptionen)
        Me.Page_Optionen.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.Size = New System.Drawing.Size(666, 353)
        Me.Page_Optionen.Text = "Weitere Optionen"
        '
        'lcOptionen
        '
        Me.lcOptionen.Controls.Add(Me.chkChangedBeobachtungen)
        Me.lcOptionen.Controls.Add(Me.chkSplittDetails)
        Me.lcOptionen.Controls.Add(Me.chkImportGemeindeZuOrtsbezeichnung)
        Me.lcOptionen.Controls.Add(Me.chkImportKreisZuRegion)
        Me.lcOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOptionen.Location = New System.Drawing.Point(0, 0)
        Me.lcOptionen.Name = "lcOptionen"
        Me.lcOptionen.Root = Me.rootOptionen
        Me.lcOptionen.Size = New System.Drawing.Size(666, 353)
        Me.lcOptionen.TabIndex = 0
        Me.lcOptionen.Text = "lcOptionen"
        '
        'chkChangedBeobachtungen
        '
        Me.chkChangedBeobachtungen.AccessibleDescription = "Legt fest, ob bereits importierte, aber geänderte Beobachtungen erneut übernomme" &
    "n werden."
        Me.chkChangedBeobachtungen.AccessibleName = "Geänderte Beobachtungen übernehmen"
        Me.chkChangedBeobachtungen.Location = New System.Drawing.Point(24, 44)
        Me.chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        Me.chkChangedBeobachtungen.Properties.Caption = "&Geänderte Beobachtungen übernehmen"
        Me.chkChangedBeobachtungen.Size = New System.Drawing.Size(622, 20)
        Me.chkChangedBeobachtungen.TabIndex = 0
        '
        'chkSplittDetails
        '
        Me.chkSplittDetails.AccessibleDescription = "Legt fest, ob detaillierte Anzahlwerte in einzelne Zusatzfelder übernommen werde" &
    "n."
        Me.chkSplittDetails.AccessibleName = "Detaillierte Anzahlwerte übernehmen"
        Me.chkSplittDetails.Location = New System.Drawing.Point(24, 69)
        Me.chkSplittDetails.Name = "chkSplittDetails"
        Me.chkSplittDetails.Properties.Caption = "&Detailierte Anzahlwerte in einzelne Zusatzfelder übernehmen"
        Me.chkSplittDetails.Size = New System.Drawing.Size(622, 20)
        Me.chkSplittDetails.TabIndex = 1
        '
        'chkImportGemeindeZuOrtsbezeichnung
        '
        Me.chkImportGemeindeZuOrtsbezeichnung.AccessibleDescription = "Legt fest, ob die Gemeindezuordnung in das Feld Ortsbezeichnung übernommen wird." &
    ""
        Me.chkImportGemeindeZuOrtsbezeichnung.AccessibleName = "Gemeindezuordnung übernehmen"
        Me.chkImportGemeindeZuOrtsbezeichnung.Location = New System.Drawing.Point(24, 94)
        Me.chkImportGemeindeZuOrtsbezeichnung.Name = "chkImportGemeindeZuOrtsbezeichnung"
        Me.chkImportGemeindeZuOrtsbezeichnung.Properties.Caption = "Ge&meindezuordnung in das Feld Ortsbezeichnung übernehmen"
        Me.chkImportGemeindeZuOrtsbezeichnung.Size = New System.Drawing.Size(622, 20)
        Me.chkImportGemeindeZuOrtsbezeichnung.TabIndex = 2
        '
        'chkImportKreisZuRegion
        '
        Me.chkImportKreisZuRegion.AccessibleDescription = "Legt fest, ob die Landes- bzw. Kreiszuordnung in das Feld Region übernommen wird." &
    ""
        Me.chkImportKreisZuRegion.AccessibleName = "Kreiszuordnung übernehmen"
        Me.chkImportKreisZuRegion.Location = New System.Drawing.Point(24, 119)
        Me.chkImportKreisZuRegion.Name = "chkImportKreisZuRegion"
        Me.chkImportKreisZuRegion.Properties.Caption = "&Landes- bzw. Kreiszuordnung in das Feld Region übernehmen"
        Me.chkImportKreisZuRegion.Size = New System.Drawing.Size(622, 20)
        Me.chkImportKreisZuRegion.TabIndex = 3
        '
        'rootOptionen
        '
        Me.rootOptionen.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootOptionen.GroupBordersVisible = False
        Me.rootOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen})
        Me.rootOptionen.Name = "rootOptionen"
        Me.rootOptionen.Size = New System.Drawing.Size(666, 353)
        Me.rootOptionen.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemChangedBeobachtungen, Me.itemSplittDetails, Me.itemImportGemeindeZuOrtsbezeichnung, Me.itemImportKreisZuRegion, Me.leerOptionen})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(646, 333)
        Me.grpOptionen.Text = "Weitere Importoptionen"
        '
        'itemChangedBeobachtungen
        '
        Me.itemChangedBeobachtungen.Control = Me.chkChangedBeobachtungen
        Me.itemChangedBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.itemChangedBeobachtungen.Name = "itemChangedBeobachtungen"
        Me.itemChangedBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemChangedBeobachtungen.TextVisible = False
        '
        'itemSplittDetails
        '
        Me.itemSplittDetails.Control = Me.chkSplittDetails
        Me.itemSplittDetails.Location = New System.Drawing.Point(0, 25)
        Me.itemSplittDetails.Name = "itemSplittDetails"
        Me.itemSplittDetails.Size = New System.Drawing.Size(622, 25)
        Me.itemSplittDetails.TextVisible = False
        '
        'itemImportGemeindeZuOrtsbezeichnung
        '
        Me.itemImportGemeindeZuOrtsbezeichnung.Control = Me.chkImportGemeindeZuOrtsbezeichnung
        Me.itemImportGemeindeZuOrtsbezeichnung.Location = New System.Drawing.Point(0, 50)
        Me.itemImportGemeindeZuOrtsbezeichnung.Name = "itemImportGemeindeZuOrtsbezeichnung"
        Me.itemImportGemeindeZuOrtsbezeichnung.Size = New System.Drawing.Size(622, 25)
        Me.itemImportGemeindeZuOrtsbezeichnung.TextVisible = False
        '
        'itemImportKreisZuRegion
        '
        Me.itemImportKreisZuRegion.Control = Me.chkImportKreisZuRegion
        Me.itemImportKreisZuRegion.Location = New System.Drawing.Point(0, 75)
        Me.itemImportKreisZuRegion.Name = "itemImportKreisZuRegion"
        Me.itemImportKreisZuRegion.Size = New System.Drawing.Size(622, 25)
        Me.itemImportKreisZuRegion.TextVisible = False
        '
        'leerOptionen
        '
        Me.leerOptionen.AllowHotTrack = False
        Me.leerOptionen.Location = New System.Drawing.Point(0, 100)
        Me.leerOptionen.Name = "leerOptionen"
        Me.leerOptionen.Size = New System.Drawing.Size(622, 201)
        '
        'frmAssiImportOrnitho
        '
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportOrnitho"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import aus dem Portal ornitho.de"
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemImportKreisZuRegion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemImportGemeindeZuOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSplittDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportKreisZuRegion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkImportGemeindeZuOrtsbezeichnung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSplittDetails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOptionen.ResumeLayout(False)
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.itemValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeobachterXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootBeobachterXML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcBeobachterXML.ResumeLayout(False)
        CType(Me.lcBeobachterXML, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Beobachter_XML.ResumeLayout(False)
        CType(Me.leerXMLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpXMLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootXMLFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcXMLFile.ResumeLayout(False)
        CType(Me.lcXMLFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_XMLFile.ResumeLayout(False)
        CType(Me.leerBeobachterWebservice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeobachterWebservice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootBeobachterWebservice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcBeobachterWebservice.ResumeLayout(False)
        CType(Me.lcBeobachterWebservice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Beobachter_Webservice.ResumeLayout(False)
        CType(Me.leerImportdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpImportdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootImportdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcImportdatum.ResumeLayout(False)
        CType(Me.lcImportdatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Importdatum.ResumeLayout(False)
        CType(Me.leerZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStoreLoginData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcZugangsdaten.ResumeLayout(False)
        CType(Me.lcZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Zugangsdaten.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Zugangsdaten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZugangsdaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtEMail As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents chkStoreLoginData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZugangsdaten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Importdatum As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcImportdatum As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDatumStart As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtDatumEnde As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents lblHinweisDatum As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootImportdatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportdatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerImportdatum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Beobachter_Webservice As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcBeobachterWebservice As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents rootBeobachterWebservice As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBeobachterWebservice As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerBeobachterWebservice As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_XMLFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcXMLFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents rootXMLFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpXMLFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerXMLFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Beobachter_XML As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcBeobachterXML As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGrid_ValueMapping As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents rootBeobachterXML As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBeobachterXML As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemValueMapping As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkChangedBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSplittDetails As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkImportGemeindeZuOrtsbezeichnung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkImportKreisZuRegion As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemChangedBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSplittDetails As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImportGemeindeZuOrtsbezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImportKreisZuRegion As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
