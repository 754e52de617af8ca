Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportDarwinCore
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenquelle = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Filename = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilename = New DevExpress.XtraLayout.LayoutControl()
        Me.txtExportPath = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.rootFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFilename = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemExportPath = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilename = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Optionen = New DevExpress.XtraWizard.WizardPage()
        Me.lcOptionen = New DevExpress.XtraLayout.LayoutControl()
        Me.chkUseVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportBehoerdenintern = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportBeobachterIDs = New DevExpress.XtraEditors.CheckEdit()
        Me.rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBehoerdenintern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeobachterIDs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Meta_Daten = New DevExpress.XtraWizard.WizardPage()
        Me.lcMetaDaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtMeta_Titel = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMeta_Beschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.txtMeta_GeographischeBeschreibung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.rootMetaDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMetaDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTitel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemGeoBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Meta_Kontakt = New DevExpress.XtraWizard.WizardPage()
        Me.lcMetaKontakt = New DevExpress.XtraLayout.LayoutControl()
        Me.txtMeta_Vorname = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMeta_Nachname = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMeta_Organisation = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMeta_Position = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMeta_EMail = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMeta_License = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.lblMeta_License_Info = New DevExpress.XtraEditors.LabelControl()
        Me.rootMetaKontakt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMetaKontakt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemVorname = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachname = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOrganisation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPosition = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEMail = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLicense = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLicenseInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMetaKontakt = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filename.SuspendLayout()
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilename.SuspendLayout()
        CType(Me.txtExportPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Optionen.SuspendLayout()
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOptionen.SuspendLayout()
        CType(Me.chkUseVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportBeobachterIDs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBehoerdenintern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachterIDs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Meta_Daten.SuspendLayout()
        CType(Me.lcMetaDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMetaDaten.SuspendLayout()
        CType(Me.txtMeta_Titel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_Beschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_GeographischeBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMetaDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMetaDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTitel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGeoBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Meta_Kontakt.SuspendLayout()
        CType(Me.lcMetaKontakt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMetaKontakt.SuspendLayout()
        CType(Me.txtMeta_Vorname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_Nachname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_Organisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_Position, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_EMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMeta_License, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMetaKontakt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMetaKontakt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVorname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachname, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOrganisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLicenseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMetaKontakt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export als Darwin Core-Archiv."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_Filename)
        Me.WizardControl.Controls.Add(Me.Page_Optionen)
        Me.WizardControl.Controls.Add(Me.Page_Meta_Daten)
        Me.WizardControl.Controls.Add(Me.Page_Meta_Kontakt)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_Filename, Me.Page_Optionen, Me.Page_Meta_Daten, Me.Page_Meta_Kontakt})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Legen Sie fest, welche Beobachtungen exportiert werden."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(666, 353)
        Me.Page_Datenquelle.Text = "Datenquelle festlegen"
        '
        'lcDatenquelle
        '
        Me.lcDatenquelle.Controls.Add(Me.optFilter)
        Me.lcDatenquelle.Controls.Add(Me.optDataBase)
        Me.lcDatenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenquelle.Name = "lcDatenquelle"
        Me.lcDatenquelle.Root = Me.rootDatenquelle
        Me.lcDatenquelle.Size = New System.Drawing.Size(666, 353)
        Me.lcDatenquelle.TabIndex = 0
        Me.lcDatenquelle.Text = "lcDatenquelle"
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Exportiert die Datensätze des aktuellen Filters."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optFilter.EditValue = True
        Me.optFilter.Location = New System.Drawing.Point(26, 38)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "Aktueller &Filter"
        Me.optFilter.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(616, 20)
        Me.optFilter.StyleController = Me.lcDatenquelle
        Me.optFilter.TabIndex = 0
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Exportiert alle Datensätze der Datenbank."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optDataBase.Location = New System.Drawing.Point(26, 63)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "Gesamte &Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(616, 20)
        Me.optDataBase.StyleController = Me.lcDatenquelle
        Me.optDataBase.TabIndex = 1
        '
        'rootDatenquelle
        '
        Me.rootDatenquelle.GroupBordersVisible = False
        Me.rootDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatenquelle.Name = "rootDatenquelle"
        Me.rootDatenquelle.Size = New System.Drawing.Size(666, 353)
        Me.rootDatenquelle.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.leerDatenquelle})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(646, 333)
        Me.grpDatenquelle.Text = "Datenquelle"
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.optFilter
        Me.itemFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemFilter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Size = New System.Drawing.Size(622, 25)
        Me.itemFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFilter.TextVisible = False
        '
        'itemDataBase
        '
        Me.itemDataBase.Control = Me.optDataBase
        Me.itemDataBase.Location = New System.Drawing.Point(0, 25)
        Me.itemDataBase.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDataBase.MinSize = New System.Drawing.Size(54, 25)
        Me.itemDataBase.Name = "itemDataBase"
        Me.itemDataBase.Size = New System.Drawing.Size(622, 25)
        Me.itemDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDataBase.TextVisible = False
        '
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 50)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(622, 258)
        '
        'Page_Filename
        '
        Me.Page_Filename.Controls.Add(Me.lcFilename)
        Me.Page_Filename.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_Filename.Name = "Page_Filename"
        Me.Page_Filename.Size = New System.Drawing.Size(666, 353)
        Me.Page_Filename.Text = "Ausgabedatei festlegen"
        '
        'lcFilename
        '
        Me.lcFilename.Controls.Add(Me.txtExportPath)
        Me.lcFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilename.Location = New System.Drawing.Point(0, 0)
        Me.lcFilename.Name = "lcFilename"
        Me.lcFilename.Root = Me.rootFilename
        Me.lcFilename.Size = New System.Drawing.Size(666, 353)
        Me.lcFilename.TabIndex = 0
        Me.lcFilename.Text = "lcFilename"
        '
        'txtExportPath
        '
        Me.txtExportPath.AccessibleDescription = "Zip-Datei, in die das Darwin Core-Archiv geschrieben wird."
        Me.txtExportPath.AccessibleName = "Ausgabedatei"
        Me.txtExportPath.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtExportPath.AllowedChars = ""
        Me.txtExportPath.IsReadOnly = False
        Me.txtExportPath.Location = New System.Drawing.Point(190, 38)
        Me.txtExportPath.MaxLength = 0
        Me.txtExportPath.Name = "txtExportPath"
        Me.txtExportPath.SelectOnFocus = True
        Me.txtExportPath.Size = New System.Drawing.Size(452, 21)
        Me.txtExportPath.TabIndex = 0
        Me.txtExportPath.Value = ""
        '
        'rootFilename
        '
        Me.rootFilename.GroupBordersVisible = False
        Me.rootFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilename})
        Me.rootFilename.Name = "rootFilename"
        Me.rootFilename.Size = New System.Drawing.Size(666, 353)
        Me.rootFilename.TextVisible = False
        '
        'grpFilename
        '
        Me.grpFilename.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemExportPath, Me.leerFilename})
        Me.grpFilename.Location = New System.Drawing.Point(0, 0)
        Me.grpFilename.Name = "grpFilename"
        Me.grpFilename.Size = New System.Drawing.Size(646, 333)
        Me.grpFilename.Text = "Ausgabedatei"
        '
        'itemExportPath
        '
        Me.itemExportPath.Control = Me.txtExportPath
        Me.itemExportPath.Location = New System.Drawing.Point(0, 0)
        Me.itemExportPath.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportPath.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportPath.Name = "itemExportPath"
        Me.itemExportPath.Size = New System.Drawing.Size(622, 25)
        Me.itemExportPath.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportPath.Text = "&Ausgabedatei"
        '
        'leerFilename
        '
        Me.leerFilename.AllowHotTrack = False
        Me.leerFilename.Location = New System.Drawing.Point(0, 25)
        Me.leerFilename.Name = "leerFilename"
        Me.leerFilename.Size = New System.Drawing.Size(622, 283)
        '
        'Page_Optionen
        '
        Me.Page_Optionen.Controls.Add(Me.lcOptionen)
        Me.Page_Optionen.DescriptionText = "Legen Sie weitere Exportoptionen fest."
        Me.Page_Optionen.Name = "Page_Optionen"
        Me.Page_Optionen.Size = New System.Drawing.Size(666, 353)
        Me.Page_Optionen.Text = "Exportoptionen festlegen"
        '
        'lcOptionen
        '
        Me.lcOptionen.Controls.Add(Me.chkUseVerwendung)
        Me.lcOptionen.Controls.Add(Me.chkExportBehoerdenintern)
        Me.lcOptionen.Controls.Add(Me.chkUseHerausgabe)
        Me.lcOptionen.Controls.Add(Me.chkExportBeobachterIDs)
        Me.lcOptionen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOptionen.Location = New System.Drawing.Point(0, 0)
        Me.lcOptionen.Name = "lcOptionen"
        Me.lcOptionen.Root = Me.rootOptionen
        Me.lcOptionen.Size = New System.Drawing.Size(666, 353)
        Me.lcOptionen.TabIndex = 0
        Me.lcOptionen.Text = "lcOptionen"
        '
        'chkUseVerwendung
        '
        Me.chkUseVerwendung.AccessibleDescription = "Berücksichtigt die Verwendungsvereinbarung der Datensätze."
        Me.chkUseVerwendung.AccessibleName = "Verwendung beachten"
        Me.chkUseVerwendung.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkUseVerwendung.Location = New System.Drawing.Point(26, 38)
        Me.chkUseVerwendung.Name = "chkUseVerwendung"
        Me.chkUseVerwendung.Properties.Caption = "&Verwendung beachten"
        Me.chkUseVerwendung.Size = New System.Drawing.Size(616, 20)
        Me.chkUseVerwendung.StyleController = Me.lcOptionen
        Me.chkUseVerwendung.TabIndex = 0
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.AccessibleDescription = "Gibt auch behördeninterne Datensätze aus."
        Me.chkExportBehoerdenintern.AccessibleName = "Behördeninterne Datensätze exportieren"
        Me.chkExportBehoerdenintern.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(26, 63)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Properties.Caption = "&Behördeninterne Datensätze exportieren"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(616, 20)
        Me.chkExportBehoerdenintern.StyleController = Me.lcOptionen
        Me.chkExportBehoerdenintern.TabIndex = 1
        '
        'chkUseHerausgabe
        '
        Me.chkUseHerausgabe.AccessibleDescription = "Berücksichtigt die Herausgabevereinbarung der Datensätze."
        Me.chkUseHerausgabe.AccessibleName = "Herausgabe beachten"
        Me.chkUseHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkUseHerausgabe.Location = New System.Drawing.Point(26, 88)
        Me.chkUseHerausgabe.Name = "chkUseHerausgabe"
        Me.chkUseHerausgabe.Properties.Caption = "&Herausgabe beachten"
        Me.chkUseHerausgabe.Size = New System.Drawing.Size(616, 20)
        Me.chkUseHerausgabe.StyleController = Me.lcOptionen
        Me.chkUseHerausgabe.TabIndex = 2
        '
        'chkExportBeobachterIDs
        '
        Me.chkExportBeobachterIDs.AccessibleDescription = "Gibt die Beobachter ohne Namen aus."
        Me.chkExportBeobachterIDs.AccessibleName = "Beobachter anonymisiert exportieren"
        Me.chkExportBeobachterIDs.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkExportBeobachterIDs.Location = New System.Drawing.Point(26, 113)
        Me.chkExportBeobachterIDs.Name = "chkExportBeobachterIDs"
        Me.chkExportBeobachterIDs.Properties.Caption = "Beobachter &anonymisiert exportieren"
        Me.chkExportBeobachterIDs.Size = New System.Drawing.Size(616, 20)
        Me.chkExportBeobachterIDs.StyleController = Me.lcOptionen
        Me.chkExportBeobachterIDs.TabIndex = 3
        '
        'rootOptionen
        '
        Me.rootOptionen.GroupBordersVisible = False
        Me.rootOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionen})
        Me.rootOptionen.Name = "rootOptionen"
        Me.rootOptionen.Size = New System.Drawing.Size(666, 353)
        Me.rootOptionen.TextVisible = False
        '
        'grpOptionen
        '
        Me.grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVerwendung, Me.itemBehoerdenintern, Me.itemHerausgabe, Me.itemBeobachterIDs, Me.leerOptionen})
        Me.grpOptionen.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionen.Name = "grpOptionen"
        Me.grpOptionen.Size = New System.Drawing.Size(646, 333)
        Me.grpOptionen.Text = "Exportoptionen"
        '
        'itemVerwendung
        '
        Me.itemVerwendung.Control = Me.chkUseVerwendung
        Me.itemVerwendung.Location = New System.Drawing.Point(0, 0)
        Me.itemVerwendung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemVerwendung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemVerwendung.Name = "itemVerwendung"
        Me.itemVerwendung.Size = New System.Drawing.Size(622, 25)
        Me.itemVerwendung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemVerwendung.TextVisible = False
        '
        'itemBehoerdenintern
        '
        Me.itemBehoerdenintern.Control = Me.chkExportBehoerdenintern
        Me.itemBehoerdenintern.Location = New System.Drawing.Point(0, 25)
        Me.itemBehoerdenintern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBehoerdenintern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBehoerdenintern.Name = "itemBehoerdenintern"
        Me.itemBehoerdenintern.Size = New System.Drawing.Size(622, 25)
        Me.itemBehoerdenintern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBehoerdenintern.TextVisible = False
        '
        'itemHerausgabe
        '
        Me.itemHerausgabe.Control = Me.chkUseHerausgabe
        Me.itemHerausgabe.Location = New System.Drawing.Point(0, 50)
        Me.itemHerausgabe.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHerausgabe.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHerausgabe.Name = "itemHerausgabe"
        Me.itemHerausgabe.Size = New System.Drawing.Size(622, 25)
        Me.itemHerausgabe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHerausgabe.TextVisible = False
        '
        'itemBeobachterIDs
        '
        Me.itemBeobachterIDs.Control = Me.chkExportBeobachterIDs
        Me.itemBeobachterIDs.Location = New System.Drawing.Point(0, 75)
        Me.itemBeobachterIDs.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeobachterIDs.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeobachterIDs.Name = "itemBeobachterIDs"
        Me.itemBeobachterIDs.Size = New System.Drawing.Size(622, 25)
        Me.itemBeobachterIDs.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeobachterIDs.TextVisible = False
        '
        'leerOptionen
        '
        Me.leerOptionen.AllowHotTrack = False
        Me.leerOptionen.Location = New System.Drawing.Point(0, 100)
        Me.leerOptionen.Name = "leerOptionen"
        Me.leerOptionen.Size = New System.Drawing.Size(622, 208)
        '
        'Page_Meta_Daten
        '
        Me.Page_Meta_Daten.Controls.Add(Me.lcMetaDaten)
        Me.Page_Meta_Daten.DescriptionText = "Beschreiben Sie das Datenpaket, möglichst auf Englisch."
        Me.Page_Meta_Daten.Name = "Page_Meta_Daten"
        Me.Page_Meta_Daten.Size = New System.Drawing.Size(666, 353)
        Me.Page_Meta_Daten.Text = "Metadaten angeben"
        '
        'lcMetaDaten
        '
        Me.lcMetaDaten.Controls.Add(Me.txtMeta_Titel)
        Me.lcMetaDaten.Controls.Add(Me.txtMeta_Beschreibung)
        Me.lcMetaDaten.Controls.Add(Me.txtMeta_GeographischeBeschreibung)
        Me.lcMetaDaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMetaDaten.Location = New System.Drawing.Point(0, 0)
        Me.lcMetaDaten.Name = "lcMetaDaten"
        Me.lcMetaDaten.Root = Me.rootMetaDaten
        Me.lcMetaDaten.Size = New System.Drawing.Size(666, 353)
        Me.lcMetaDaten.TabIndex = 0
        Me.lcMetaDaten.Text = "lcMetaDaten"
        '
        'txtMeta_Titel
        '
        Me.txtMeta_Titel.AccessibleDescription = "Bezeichnung des Datenpaketes."
        Me.txtMeta_Titel.AccessibleName = "Bezeichnung"
        Me.txtMeta_Titel.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_Titel.AllowedChars = ""
        Me.txtMeta_Titel.Location = New System.Drawing.Point(190, 38)
        Me.txtMeta_Titel.MaxLength = 32767
        Me.txtMeta_Titel.Name = "txtMeta_Titel"
        Me.txtMeta_Titel.SelectOnFocus = True
        Me.txtMeta_Titel.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_Titel.TabIndex = 0
        Me.txtMeta_Titel.Value = ""
        '
        'txtMeta_Beschreibung
        '
        Me.txtMeta_Beschreibung.AccessibleDescription = "Beschreibung des Datenpaketes, möglichst in Englisch."
        Me.txtMeta_Beschreibung.AccessibleName = "Beschreibung"
        Me.txtMeta_Beschreibung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_Beschreibung.AllowedChars = ""
        Me.txtMeta_Beschreibung.Location = New System.Drawing.Point(190, 63)
        Me.txtMeta_Beschreibung.MaxLength = 32767
        Me.txtMeta_Beschreibung.Name = "txtMeta_Beschreibung"
        Me.txtMeta_Beschreibung.SelectOnFocus = True
        Me.txtMeta_Beschreibung.Size = New System.Drawing.Size(452, 233)
        Me.txtMeta_Beschreibung.TabIndex = 1
        Me.txtMeta_Beschreibung.Value = ""
        '
        'txtMeta_GeographischeBeschreibung
        '
        Me.txtMeta_GeographischeBeschreibung.AccessibleDescription = "Geographische Lage der Beobachtungsdaten."
        Me.txtMeta_GeographischeBeschreibung.AccessibleName = "Lagebeschreibung"
        Me.txtMeta_GeographischeBeschreibung.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_GeographischeBeschreibung.AllowedChars = ""
        Me.txtMeta_GeographischeBeschreibung.Location = New System.Drawing.Point(190, 300)
        Me.txtMeta_GeographischeBeschreibung.MaxLength = 32767
        Me.txtMeta_GeographischeBeschreibung.Name = "txtMeta_GeographischeBeschreibung"
        Me.txtMeta_GeographischeBeschreibung.SelectOnFocus = True
        Me.txtMeta_GeographischeBeschreibung.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_GeographischeBeschreibung.TabIndex = 2
        Me.txtMeta_GeographischeBeschreibung.Value = ""
        '
        'rootMetaDaten
        '
        Me.rootMetaDaten.GroupBordersVisible = False
        Me.rootMetaDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMetaDaten})
        Me.rootMetaDaten.Name = "rootMetaDaten"
        Me.rootMetaDaten.Size = New System.Drawing.Size(666, 353)
        Me.rootMetaDaten.TextVisible = False
        '
        'grpMetaDaten
        '
        Me.grpMetaDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTitel, Me.itemBeschreibung, Me.itemGeoBeschreibung})
        Me.grpMetaDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpMetaDaten.Name = "grpMetaDaten"
        Me.grpMetaDaten.Size = New System.Drawing.Size(646, 333)
        Me.grpMetaDaten.Text = "Informationen zum Darwin Core-Archiv"
        '
        'itemTitel
        '
        Me.itemTitel.Control = Me.txtMeta_Titel
        Me.itemTitel.Location = New System.Drawing.Point(0, 0)
        Me.itemTitel.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemTitel.MinSize = New System.Drawing.Size(54, 25)
        Me.itemTitel.Name = "itemTitel"
        Me.itemTitel.Size = New System.Drawing.Size(622, 25)
        Me.itemTitel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTitel.Text = "&Bezeichnung"
        '
        'itemBeschreibung
        '
        Me.itemBeschreibung.Control = Me.txtMeta_Beschreibung
        Me.itemBeschreibung.Location = New System.Drawing.Point(0, 25)
        Me.itemBeschreibung.Name = "itemBeschreibung"
        Me.itemBeschreibung.Size = New System.Drawing.Size(622, 258)
        Me.itemBeschreibung.Text = "B&eschreibung"
        '
        'itemGeoBeschreibung
        '
        Me.itemGeoBeschreibung.Control = Me.txtMeta_GeographischeBeschreibung
        Me.itemGeoBeschreibung.Location = New System.Drawing.Point(0, 283)
        Me.itemGeoBeschreibung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemGeoBeschreibung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemGeoBeschreibung.Name = "itemGeoBeschreibung"
        Me.itemGeoBeschreibung.Size = New System.Drawing.Size(622, 25)
        Me.itemGeoBeschreibung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemGeoBeschreibung.Text = "&Lagebeschreibung"
        '
        'Page_Meta_Kontakt
        '
        Me.Page_Meta_Kontakt.Controls.Add(Me.lcMetaKontakt)
        Me.Page_Meta_Kontakt.DescriptionText = "Geben Sie den Kontakt und die Lizenz des Datenpakets an."
        Me.Page_Meta_Kontakt.Name = "Page_Meta_Kontakt"
        Me.Page_Meta_Kontakt.Size = New System.Drawing.Size(666, 353)
        Me.Page_Meta_Kontakt.Text = "Kontakt und Lizenz angeben"
        '
        'lcMetaKontakt
        '
        Me.lcMetaKontakt.Controls.Add(Me.txtMeta_Vorname)
        Me.lcMetaKontakt.Controls.Add(Me.txtMeta_Nachname)
        Me.lcMetaKontakt.Controls.Add(Me.txtMeta_Organisation)
        Me.lcMetaKontakt.Controls.Add(Me.txtMeta_Position)
        Me.lcMetaKontakt.Controls.Add(Me.txtMeta_EMail)
        Me.lcMetaKontakt.Controls.Add(Me.txtMeta_License)
        Me.lcMetaKontakt.Controls.Add(Me.lblMeta_License_Info)
        Me.lcMetaKontakt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMetaKontakt.Location = New System.Drawing.Point(0, 0)
        Me.lcMetaKontakt.Name = "lcMetaKontakt"
        Me.lcMetaKontakt.Root = Me.rootMetaKontakt
        Me.lcMetaKontakt.Size = New System.Drawing.Size(666, 353)
        Me.lcMetaKontakt.TabIndex = 0
        Me.lcMetaKontakt.Text = "lcMetaKontakt"
        '
        'txtMeta_Vorname
        '
        Me.txtMeta_Vorname.AccessibleDescription = "Vorname des Kontaktes zum Datenpaket."
        Me.txtMeta_Vorname.AccessibleName = "Vorname"
        Me.txtMeta_Vorname.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_Vorname.AllowedChars = ""
        Me.txtMeta_Vorname.Location = New System.Drawing.Point(190, 38)
        Me.txtMeta_Vorname.MaxLength = 32767
        Me.txtMeta_Vorname.Name = "txtMeta_Vorname"
        Me.txtMeta_Vorname.SelectOnFocus = True
        Me.txtMeta_Vorname.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_Vorname.TabIndex = 0
        Me.txtMeta_Vorname.Value = ""
        '
        'txtMeta_Nachname
        '
        Me.txtMeta_Nachname.AccessibleDescription = "Nachname des Kontaktes zum Datenpaket."
        Me.txtMeta_Nachname.AccessibleName = "Nachname"
        Me.txtMeta_Nachname.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_Nachname.AllowedChars = ""
        Me.txtMeta_Nachname.Location = New System.Drawing.Point(190, 63)
        Me.txtMeta_Nachname.MaxLength = 32767
        Me.txtMeta_Nachname.Name = "txtMeta_Nachname"
        Me.txtMeta_Nachname.SelectOnFocus = True
        Me.txtMeta_Nachname.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_Nachname.TabIndex = 1
        Me.txtMeta_Nachname.Value = ""
        '
        'txtMeta_Organisation
        '
        Me.txtMeta_Organisation.AccessibleDescription = "Organisation des Kontaktes zum Datenpaket."
        Me.txtMeta_Organisation.AccessibleName = "Organisation"
        Me.txtMeta_Organisation.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_Organisation.AllowedChars = ""
        Me.txtMeta_Organisation.Location = New System.Drawing.Point(190, 88)
        Me.txtMeta_Organisation.MaxLength = 32767
        Me.txtMeta_Organisation.Name = "txtMeta_Organisation"
        Me.txtMeta_Organisation.SelectOnFocus = True
        Me.txtMeta_Organisation.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_Organisation.TabIndex = 2
        Me.txtMeta_Organisation.Value = ""
        '
        'txtMeta_Position
        '
        Me.txtMeta_Position.AccessibleDescription = "Funktion des Kontaktes in der Organisation."
        Me.txtMeta_Position.AccessibleName = "Position"
        Me.txtMeta_Position.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_Position.AllowedChars = ""
        Me.txtMeta_Position.Location = New System.Drawing.Point(190, 113)
        Me.txtMeta_Position.MaxLength = 32767
        Me.txtMeta_Position.Name = "txtMeta_Position"
        Me.txtMeta_Position.SelectOnFocus = True
        Me.txtMeta_Position.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_Position.TabIndex = 3
        Me.txtMeta_Position.Value = ""
        '
        'txtMeta_EMail
        '
        Me.txtMeta_EMail.AccessibleDescription = "E-Mail-Adresse des Kontaktes zum Datenpaket."
        Me.txtMeta_EMail.AccessibleName = "E-Mail"
        Me.txtMeta_EMail.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMeta_EMail.AllowedChars = ""
        Me.txtMeta_EMail.Location = New System.Drawing.Point(190, 138)
        Me.txtMeta_EMail.MaxLength = 32767
        Me.txtMeta_EMail.Name = "txtMeta_EMail"
        Me.txtMeta_EMail.SelectOnFocus = True
        Me.txtMeta_EMail.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_EMail.TabIndex = 4
        Me.txtMeta_EMail.Value = ""
        '
        'txtMeta_License
        '
        Me.txtMeta_License.AccessibleDescription = "Lizenz, unter der das Datenpaket veröffentlicht wird."
        Me.txtMeta_License.AccessibleName = "Lizenz"
        Me.txtMeta_License.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtMeta_License.AllowedChars = ""
        Me.txtMeta_License.Location = New System.Drawing.Point(190, 163)
        Me.txtMeta_License.Name = "txtMeta_License"
        Me.txtMeta_License.SelectOnFocus = True
        Me.txtMeta_License.Size = New System.Drawing.Size(452, 21)
        Me.txtMeta_License.TabIndex = 5
        Me.txtMeta_License.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'lblMeta_License_Info
        '
        Me.lblMeta_License_Info.AccessibleDescription = "Zeigt an, ob GBIF die gewählte Lizenz akzeptiert."
        Me.lblMeta_License_Info.AccessibleName = "Hinweis zur Lizenz"
        Me.lblMeta_License_Info.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblMeta_License_Info.Location = New System.Drawing.Point(190, 188)
        Me.lblMeta_License_Info.Name = "lblMeta_License_Info"
        Me.lblMeta_License_Info.Size = New System.Drawing.Size(452, 13)
        Me.lblMeta_License_Info.StyleController = Me.lcMetaKontakt
        Me.lblMeta_License_Info.TabIndex = 6
        '
        'rootMetaKontakt
        '
        Me.rootMetaKontakt.GroupBordersVisible = False
        Me.rootMetaKontakt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMetaKontakt})
        Me.rootMetaKontakt.Name = "rootMetaKontakt"
        Me.rootMetaKontakt.Size = New System.Drawing.Size(666, 353)
        Me.rootMetaKontakt.TextVisible = False
        '
        'grpMetaKontakt
        '
        Me.grpMetaKontakt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVorname, Me.itemNachname, Me.itemOrganisation, Me.itemPosition, Me.itemEMail, Me.itemLicense, Me.itemLicenseInfo, Me.leerMetaKontakt})
        Me.grpMetaKontakt.Location = New System.Drawing.Point(0, 0)
        Me.grpMetaKontakt.Name = "grpMetaKontakt"
        Me.grpMetaKontakt.Size = New System.Drawing.Size(646, 333)
        Me.grpMetaKontakt.Text = "Kontaktinformationen"
        '
        'itemVorname
        '
        Me.itemVorname.Control = Me.txtMeta_Vorname
        Me.itemVorname.Location = New System.Drawing.Point(0, 0)
        Me.itemVorname.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemVorname.MinSize = New System.Drawing.Size(54, 25)
        Me.itemVorname.Name = "itemVorname"
        Me.itemVorname.Size = New System.Drawing.Size(622, 25)
        Me.itemVorname.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemVorname.Text = "&Vorname"
        '
        'itemNachname
        '
        Me.itemNachname.Control = Me.txtMeta_Nachname
        Me.itemNachname.Location = New System.Drawing.Point(0, 25)
        Me.itemNachname.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNachname.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNachname.Name = "itemNachname"
        Me.itemNachname.Size = New System.Drawing.Size(622, 25)
        Me.itemNachname.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNachname.Text = "&Nachname"
        '
        'itemOrganisation
        '
        Me.itemOrganisation.Control = Me.txtMeta_Organisation
        Me.itemOrganisation.Location = New System.Drawing.Point(0, 50)
        Me.itemOrganisation.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemOrganisation.MinSize = New System.Drawing.Size(54, 25)
        Me.itemOrganisation.Name = "itemOrganisation"
        Me.itemOrganisation.Size = New System.Drawing.Size(622, 25)
        Me.itemOrganisation.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemOrganisation.Text = "&Organisation"
        '
        'itemPosition
        '
        Me.itemPosition.Control = Me.txtMeta_Position
        Me.itemPosition.Location = New System.Drawing.Point(0, 75)
        Me.itemPosition.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPosition.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPosition.Name = "itemPosition"
        Me.itemPosition.Size = New System.Drawing.Size(622, 25)
        Me.itemPosition.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPosition.Text = "&Position"
        '
        'itemEMail
        '
        Me.itemEMail.Control = Me.txtMeta_EMail
        Me.itemEMail.Location = New System.Drawing.Point(0, 100)
        Me.itemEMail.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEMail.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEMail.Name = "itemEMail"
        Me.itemEMail.Size = New System.Drawing.Size(622, 25)
        Me.itemEMail.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEMail.Text = "&E-Mail"
        '
        'itemLicense
        '
        Me.itemLicense.Control = Me.txtMeta_License
        Me.itemLicense.Location = New System.Drawing.Point(0, 125)
        Me.itemLicense.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLicense.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLicense.Name = "itemLicense"
        Me.itemLicense.Size = New System.Drawing.Size(622, 25)
        Me.itemLicense.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLicense.Text = "&Lizenz"
        '
        'itemLicenseInfo
        '
        Me.itemLicenseInfo.Control = Me.lblMeta_License_Info
        Me.itemLicenseInfo.Location = New System.Drawing.Point(0, 150)
        Me.itemLicenseInfo.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLicenseInfo.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLicenseInfo.Name = "itemLicenseInfo"
        Me.itemLicenseInfo.Size = New System.Drawing.Size(622, 25)
        Me.itemLicenseInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLicenseInfo.Text = " "
        '
        'leerMetaKontakt
        '
        Me.leerMetaKontakt.AllowHotTrack = False
        Me.leerMetaKontakt.Location = New System.Drawing.Point(0, 175)
        Me.leerMetaKontakt.Name = "leerMetaKontakt"
        Me.leerMetaKontakt.Size = New System.Drawing.Size(622, 133)
        '
        'frmAssiExportDarwinCore
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportDarwinCore"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Darwin Core-Archiv exportieren"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filename.ResumeLayout(False)
        CType(Me.lcFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilename.ResumeLayout(False)
        CType(Me.txtExportPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilename, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Optionen.ResumeLayout(False)
        CType(Me.lcOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOptionen.ResumeLayout(False)
        CType(Me.chkUseVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportBeobachterIDs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBehoerdenintern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachterIDs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Meta_Daten.ResumeLayout(False)
        CType(Me.lcMetaDaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMetaDaten.ResumeLayout(False)
        CType(Me.txtMeta_Titel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_Beschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_GeographischeBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMetaDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMetaDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTitel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGeoBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Meta_Kontakt.ResumeLayout(False)
        CType(Me.lcMetaKontakt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMetaKontakt.ResumeLayout(False)
        CType(Me.txtMeta_Vorname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_Nachname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_Organisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_Position, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_EMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMeta_License, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMetaKontakt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMetaKontakt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVorname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachname, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOrganisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLicenseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMetaKontakt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filename As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilename As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtExportPath As Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents rootFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilename As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemExportPath As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilename As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Optionen As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptionen As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkUseVerwendung As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportBehoerdenintern As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUseHerausgabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExportBeobachterIDs As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemVerwendung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBehoerdenintern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHerausgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeobachterIDs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionen As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Meta_Daten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMetaDaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMeta_Titel As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMeta_Beschreibung As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents txtMeta_GeographischeBeschreibung As Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootMetaDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMetaDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTitel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGeoBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Meta_Kontakt As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMetaKontakt As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMeta_Vorname As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMeta_Nachname As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMeta_Organisation As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMeta_Position As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMeta_EMail As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMeta_License As Standard.Controls.DevEx.Eingabe
    Friend WithEvents lblMeta_License_Info As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootMetaKontakt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMetaKontakt As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemVorname As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachname As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrganisation As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPosition As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEMail As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLicense As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLicenseInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMetaKontakt As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
