Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportCSVBatBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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

    'Hinweis: Die folgende Prozedur ist für den Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOptFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOptDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_File = New DevExpress.XtraWizard.WizardPage()
        Me.lcFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.rootFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatei = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_DataFilter = New DevExpress.XtraWizard.WizardPage()
        Me.lcDataFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.cboModusCSVAusgabe = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboUseAllDataFromRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootDataFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpAusgabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemModusCSVAusgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahrVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahrBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseAllDataFromRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDataFilter = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Datenausgabe = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenausgabe = New DevExpress.XtraLayout.LayoutControl()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.rootDatenausgabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenausgabe = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Wiederfundhistorie = New DevExpress.XtraWizard.WizardPage()
        Me.lcWiederfundhistorie = New DevExpress.XtraLayout.LayoutControl()
        Me.cboBeringung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboBeringungZuWiederfund = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootWiederfundhistorie = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZeitraumDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeringung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWiederfund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringungZuWiederfund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpWinterquartier = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemZeitraumModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWinterStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWinterEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerWiederfundhistorie = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_CoFaktoren = New DevExpress.XtraWizard.WizardPage()
        Me.lcCoFaktoren = New DevExpress.XtraLayout.LayoutControl()
        Me.lstCoFaktoren = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.rootCoFaktoren = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpCoFaktoren = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCoFaktoren = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Properties = New DevExpress.XtraWizard.WizardPage()
        Me.lcProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.txtMetaUntersuchungsgebiet = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMetaArt = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMetaBemerkung = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMetadaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemMetaUntersuchungsgebiet = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMetaArt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMetaBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOptFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOptDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFile.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataFilter.SuspendLayout()
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDataFilter.SuspendLayout()
        CType(Me.cboModusCSVAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemModusCSVAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseAllDataFromRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datenausgabe.SuspendLayout()
        CType(Me.lcDatenausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenausgabe.SuspendLayout()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpReferenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Wiederfundhistorie.SuspendLayout()
        CType(Me.lcWiederfundhistorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcWiederfundhistorie.SuspendLayout()
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootWiederfundhistorie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraumDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWinterquartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerWiederfundhistorie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_CoFaktoren.SuspendLayout()
        CType(Me.lcCoFaktoren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcCoFaktoren.SuspendLayout()
        CType(Me.rootCoFaktoren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpCoFaktoren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCoFaktoren, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcProperties.SuspendLayout()
        CType(Me.txtMetaUntersuchungsgebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMetaArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMetaBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMetadaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMetaUntersuchungsgebiet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMetaArt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMetaBemerkung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_File)
        Me.WizardControl.Controls.Add(Me.Page_DataFilter)
        Me.WizardControl.Controls.Add(Me.Page_Datenausgabe)
        Me.WizardControl.Controls.Add(Me.Page_Wiederfundhistorie)
        Me.WizardControl.Controls.Add(Me.Page_CoFaktoren)
        Me.WizardControl.Controls.Add(Me.Page_Properties)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_File, Me.Page_DataFilter, Me.Page_Datenausgabe, Me.Page_Wiederfundhistorie, Me.Page_CoFaktoren, Me.Page_Properties})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.Text = "Export als CSV-Datei (BatBase)"
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie die Datenquelle für den Export fest."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(666, 353)
        Me.Page_Datasource.Text = "Datenquelle festlegen"
        '
        'lcDatasource
        '
        Me.lcDatasource.Controls.Add(Me.optFilter)
        Me.lcDatasource.Controls.Add(Me.optDataBase)
        Me.lcDatasource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatasource.Location = New System.Drawing.Point(0, 0)
        Me.lcDatasource.Name = "lcDatasource"
        Me.lcDatasource.Root = Me.rootDatasource
        Me.lcDatasource.Size = New System.Drawing.Size(666, 353)
        Me.lcDatasource.TabIndex = 0
        Me.lcDatasource.Text = "lcDatasource"
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Exportiert nur die Datensätze, die der aktuelle Filter übrig lässt."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.EditValue = True
        Me.optFilter.Location = New System.Drawing.Point(24, 44)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "&Aktueller Filter"
        Me.optFilter.Properties.CheckStyle = CType((-1), DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(622, 20)
        Me.optFilter.TabIndex = 0
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Exportiert über den gesamten Datenbestand."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.Location = New System.Drawing.Point(24, 69)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "&Gesamte Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType((-1), DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(622, 20)
        Me.optDataBase.TabIndex = 1
        Me.optDataBase.TabStop = False
        '
        'rootDatasource
        '
        Me.rootDatasource.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(666, 353)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOptFilter, Me.itemOptDataBase, Me.leerDatasource})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(646, 333)
        Me.grpDatenquelle.Text = "Datenquelle"
        '
        'itemOptFilter
        '
        Me.itemOptFilter.Control = Me.optFilter
        Me.itemOptFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemOptFilter.Name = "itemOptFilter"
        Me.itemOptFilter.Size = New System.Drawing.Size(622, 25)
        Me.itemOptFilter.TextVisible = False
        '
        'itemOptDataBase
        '
        Me.itemOptDataBase.Control = Me.optDataBase
        Me.itemOptDataBase.Location = New System.Drawing.Point(0, 25)
        Me.itemOptDataBase.Name = "itemOptDataBase"
        Me.itemOptDataBase.Size = New System.Drawing.Size(622, 25)
        Me.itemOptDataBase.TextVisible = False
        '
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 50)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(622, 251)
        '
        'Page_File
        '
        Me.Page_File.Controls.Add(Me.lcFile)
        Me.Page_File.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(666, 353)
        Me.Page_File.Text = "Ausgabedatei festlegen"
        '
        'lcFile
        '
        Me.lcFile.Controls.Add(Me.txtFileName)
        Me.lcFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFile.Location = New System.Drawing.Point(0, 0)
        Me.lcFile.Name = "lcFile"
        Me.lcFile.Root = Me.rootFile
        Me.lcFile.Size = New System.Drawing.Size(666, 353)
        Me.lcFile.TabIndex = 0
        Me.lcFile.Text = "lcFile"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Die CSV-Datei, in die exportiert wird."
        Me.txtFileName.AccessibleName = "Ausgabedatei"
        Me.txtFileName.Location = New System.Drawing.Point(102, 44)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(544, 20)
        Me.txtFileName.TabIndex = 0
        '
        'rootFile
        '
        Me.rootFile.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootFile.GroupBordersVisible = False
        Me.rootFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatei})
        Me.rootFile.Name = "rootFile"
        Me.rootFile.Size = New System.Drawing.Size(666, 353)
        Me.rootFile.TextVisible = False
        '
        'grpDatei
        '
        Me.grpDatei.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerFile})
        Me.grpDatei.Location = New System.Drawing.Point(0, 0)
        Me.grpDatei.Name = "grpDatei"
        Me.grpDatei.Size = New System.Drawing.Size(646, 333)
        Me.grpDatei.Text = "Ausgabe CSV-Datei"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(622, 25)
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'leerFile
        '
        Me.leerFile.AllowHotTrack = False
        Me.leerFile.Location = New System.Drawing.Point(0, 25)
        Me.leerFile.Name = "leerFile"
        Me.leerFile.Size = New System.Drawing.Size(622, 276)
        '
        'Page_DataFilter
        '
        Me.Page_DataFilter.Controls.Add(Me.lcDataFilter)
        Me.Page_DataFilter.DescriptionText = "Legen Sie den Ausgabetyp und den Auswertungszeitraum fest."
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(666, 353)
        Me.Page_DataFilter.Text = "Ausgabe festlegen"
        '
        'lcDataFilter
        '
        Me.lcDataFilter.Controls.Add(Me.cboModusCSVAusgabe)
        Me.lcDataFilter.Controls.Add(Me.txtJahrVon)
        Me.lcDataFilter.Controls.Add(Me.txtJahrBis)
        Me.lcDataFilter.Controls.Add(Me.cboUseAllDataFromRingnummer)
        Me.lcDataFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDataFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcDataFilter.Name = "lcDataFilter"
        Me.lcDataFilter.Root = Me.rootDataFilter
        Me.lcDataFilter.Size = New System.Drawing.Size(666, 353)
        Me.lcDataFilter.TabIndex = 0
        Me.lcDataFilter.Text = "lcDataFilter"
        '
        'cboModusCSVAusgabe
        '
        Me.cboModusCSVAusgabe.AccessibleDescription = "Legt fest, ob Daten oder die Wiederfundhistorie ausgegeben werden."
        Me.cboModusCSVAusgabe.AccessibleName = "Ausgabemodus"
        Me.cboModusCSVAusgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboModusCSVAusgabe.IsButtonVisible = False
        Me.cboModusCSVAusgabe.Location = New System.Drawing.Point(108, 44)
        Me.cboModusCSVAusgabe.Name = "cboModusCSVAusgabe"
        Me.cboModusCSVAusgabe.Size = New System.Drawing.Size(538, 20)
        Me.cboModusCSVAusgabe.TabIndex = 0
        Me.cboModusCSVAusgabe.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AccessibleDescription = "Das erste Jahr, das ausgegeben wird."
        Me.txtJahrVon.AccessibleName = "Startjahr"
        Me.txtJahrVon.AllowedChars = "0123456789"
        Me.txtJahrVon.IsButtonVisible = False
        Me.txtJahrVon.Location = New System.Drawing.Point(108, 69)
        Me.txtJahrVon.MaxLength = 4
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.Size = New System.Drawing.Size(538, 20)
        Me.txtJahrVon.TabIndex = 1
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AccessibleDescription = "Das letzte Jahr, das ausgegeben wird."
        Me.txtJahrBis.AccessibleName = "Endjahr"
        Me.txtJahrBis.AllowedChars = "0123456789"
        Me.txtJahrBis.IsButtonVisible = False
        Me.txtJahrBis.Location = New System.Drawing.Point(108, 94)
        Me.txtJahrBis.MaxLength = 4
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.Size = New System.Drawing.Size(538, 20)
        Me.txtJahrBis.TabIndex = 2
        '
        'cboUseAllDataFromRingnummer
        '
        Me.cboUseAllDataFromRingnummer.AccessibleDescription = "Legt fest, ob zu einer Ringnummer alle vorhandenen Daten herangezogen werden."
        Me.cboUseAllDataFromRingnummer.AccessibleName = "Alle Daten einer Ringnummer verwenden"
        Me.cboUseAllDataFromRingnummer.Location = New System.Drawing.Point(24, 119)
        Me.cboUseAllDataFromRingnummer.Name = "cboUseAllDataFromRingnummer"
        Me.cboUseAllDataFromRingnummer.SelectOnFocus = True
        Me.cboUseAllDataFromRingnummer.AllowedChars = ""
        Me.cboUseAllDataFromRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboUseAllDataFromRingnummer.Size = New System.Drawing.Size(622, 20)
        Me.cboUseAllDataFromRingnummer.TabIndex = 3
        '
        'rootDataFilter
        '
        Me.rootDataFilter.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootDataFilter.GroupBordersVisible = False
        Me.rootDataFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAusgabe})
        Me.rootDataFilter.Name = "rootDataFilter"
        Me.rootDataFilter.Size = New System.Drawing.Size(666, 353)
        Me.rootDataFilter.TextVisible = False
        '
        'grpAusgabe
        '
        Me.grpAusgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemModusCSVAusgabe, Me.itemJahrVon, Me.itemJahrBis, Me.itemUseAllDataFromRingnummer, Me.leerDataFilter})
        Me.grpAusgabe.Location = New System.Drawing.Point(0, 0)
        Me.grpAusgabe.Name = "grpAusgabe"
        Me.grpAusgabe.Size = New System.Drawing.Size(646, 333)
        Me.grpAusgabe.Text = "Ausgabetyp und Zeitraum"
        '
        'itemModusCSVAusgabe
        '
        Me.itemModusCSVAusgabe.Control = Me.cboModusCSVAusgabe
        Me.itemModusCSVAusgabe.Location = New System.Drawing.Point(0, 0)
        Me.itemModusCSVAusgabe.Name = "itemModusCSVAusgabe"
        Me.itemModusCSVAusgabe.Size = New System.Drawing.Size(622, 25)
        Me.itemModusCSVAusgabe.Text = "Aus&gabemodus"
        '
        'itemJahrVon
        '
        Me.itemJahrVon.Control = Me.txtJahrVon
        Me.itemJahrVon.Location = New System.Drawing.Point(0, 25)
        Me.itemJahrVon.Name = "itemJahrVon"
        Me.itemJahrVon.Size = New System.Drawing.Size(622, 25)
        Me.itemJahrVon.Text = "&Startjahr"
        '
        'itemJahrBis
        '
        Me.itemJahrBis.Control = Me.txtJahrBis
        Me.itemJahrBis.Location = New System.Drawing.Point(0, 50)
        Me.itemJahrBis.Name = "itemJahrBis"
        Me.itemJahrBis.Size = New System.Drawing.Size(622, 25)
        Me.itemJahrBis.Text = "&Endjahr"
        '
        'itemUseAllDataFromRingnummer
        '
        Me.itemUseAllDataFromRingnummer.Control = Me.cboUseAllDataFromRingnummer
        Me.itemUseAllDataFromRingnummer.Location = New System.Drawing.Point(0, 75)
        Me.itemUseAllDataFromRingnummer.Name = "itemUseAllDataFromRingnummer"
        Me.itemUseAllDataFromRingnummer.Size = New System.Drawing.Size(622, 25)
        Me.itemUseAllDataFromRingnummer.Text = "Alle Daten einer &Ringnummer verwenden"
        '
        'leerDataFilter
        '
        Me.leerDataFilter.AllowHotTrack = False
        Me.leerDataFilter.Location = New System.Drawing.Point(0, 100)
        Me.leerDataFilter.Name = "leerDataFilter"
        Me.leerDataFilter.Size = New System.Drawing.Size(622, 201)
        '
        'Page_Datenausgabe
        '
        Me.Page_Datenausgabe.Controls.Add(Me.lcDatenausgabe)
        Me.Page_Datenausgabe.DescriptionText = "Legen Sie das Referenzsystem für den Datenexport fest."
        Me.Page_Datenausgabe.Name = "Page_Datenausgabe"
        Me.Page_Datenausgabe.Size = New System.Drawing.Size(666, 353)
        Me.Page_Datenausgabe.Text = "Referenzsystem auswählen"
        '
        'lcDatenausgabe
        '
        Me.lcDatenausgabe.Controls.Add(Me.cboEPSG)
        Me.lcDatenausgabe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenausgabe.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenausgabe.Name = "lcDatenausgabe"
        Me.lcDatenausgabe.Root = Me.rootDatenausgabe
        Me.lcDatenausgabe.Size = New System.Drawing.Size(666, 353)
        Me.lcDatenausgabe.TabIndex = 0
        Me.lcDatenausgabe.Text = "lcDatenausgabe"
        '
        'cboEPSG
        '
        Me.cboEPSG.AccessibleDescription = "Das Referenzsystem, in dem die Koordinaten ausgegeben werden."
        Me.cboEPSG.AccessibleName = "Referenzsystem"
        Me.cboEPSG.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboEPSG.Location = New System.Drawing.Point(114, 44)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.Size = New System.Drawing.Size(532, 21)
        Me.cboEPSG.TabIndex = 0
        '
        'rootDatenausgabe
        '
        Me.rootDatenausgabe.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootDatenausgabe.GroupBordersVisible = False
        Me.rootDatenausgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpReferenzsystem})
        Me.rootDatenausgabe.Name = "rootDatenausgabe"
        Me.rootDatenausgabe.Size = New System.Drawing.Size(666, 353)
        Me.rootDatenausgabe.TextVisible = False
        '
        'grpReferenzsystem
        '
        Me.grpReferenzsystem.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEPSG, Me.leerDatenausgabe})
        Me.grpReferenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.grpReferenzsystem.Name = "grpReferenzsystem"
        Me.grpReferenzsystem.Size = New System.Drawing.Size(646, 333)
        Me.grpReferenzsystem.Text = "Referenzsystem"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSG
        Me.itemEPSG.Location = New System.Drawing.Point(0, 0)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.Size = New System.Drawing.Size(622, 25)
        Me.itemEPSG.Text = "&Referenzsystem"
        '
        'leerDatenausgabe
        '
        Me.leerDatenausgabe.AllowHotTrack = False
        Me.leerDatenausgabe.Location = New System.Drawing.Point(0, 25)
        Me.leerDatenausgabe.Name = "leerDatenausgabe"
        Me.leerDatenausgabe.Size = New System.Drawing.Size(622, 276)
        '
        'Page_Wiederfundhistorie
        '
        Me.Page_Wiederfundhistorie.Controls.Add(Me.lcWiederfundhistorie)
        Me.Page_Wiederfundhistorie.DescriptionText = "Legen Sie fest, in welcher Form die Wiederfundhistorie exportiert werden soll."
        Me.Page_Wiederfundhistorie.Name = "Page_Wiederfundhistorie"
        Me.Page_Wiederfundhistorie.Size = New System.Drawing.Size(666, 353)
        Me.Page_Wiederfundhistorie.Text = "Wiederfundhistorie festlegen"
        '
        'lcWiederfundhistorie
        '
        Me.lcWiederfundhistorie.Controls.Add(Me.cboBeringung)
        Me.lcWiederfundhistorie.Controls.Add(Me.cboWiederfund)
        Me.lcWiederfundhistorie.Controls.Add(Me.cboBeringungZuWiederfund)
        Me.lcWiederfundhistorie.Controls.Add(Me.cboZeitraumModus)
        Me.lcWiederfundhistorie.Controls.Add(Me.txtWinterStart)
        Me.lcWiederfundhistorie.Controls.Add(Me.txtWinterEnde)
        Me.lcWiederfundhistorie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcWiederfundhistorie.Location = New System.Drawing.Point(0, 0)
        Me.lcWiederfundhistorie.Name = "lcWiederfundhistorie"
        Me.lcWiederfundhistorie.Root = Me.rootWiederfundhistorie
        Me.lcWiederfundhistorie.Size = New System.Drawing.Size(666, 353)
        Me.lcWiederfundhistorie.TabIndex = 0
        Me.lcWiederfundhistorie.Text = "lcWiederfundhistorie"
        '
        'cboBeringung
        '
        Me.cboBeringung.AccessibleDescription = "Der Zeitraum, aus dem Beringungen herangezogen werden."
        Me.cboBeringung.AccessibleName = "Beringungen"
        Me.cboBeringung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBeringung.IsButtonVisible = False
        Me.cboBeringung.Location = New System.Drawing.Point(174, 60)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.Size = New System.Drawing.Size(456, 20)
        Me.cboBeringung.TabIndex = 0
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AccessibleDescription = "Der Zeitraum, aus dem Wiederfunde herangezogen werden."
        Me.cboWiederfund.AccessibleName = "Wiederfunde"
        Me.cboWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboWiederfund.IsButtonVisible = False
        Me.cboWiederfund.Location = New System.Drawing.Point(174, 85)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.Size = New System.Drawing.Size(456, 20)
        Me.cboWiederfund.TabIndex = 1
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'cboBeringungZuWiederfund
        '
        Me.cboBeringungZuWiederfund.AccessibleDescription = "Legt fest, welche Wiederfunde zu einer Beringung gehören."
        Me.cboBeringungZuWiederfund.AccessibleName = "Beringung zu Wiederfund"
        Me.cboBeringungZuWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBeringungZuWiederfund.IsButtonVisible = False
        Me.cboBeringungZuWiederfund.Location = New System.Drawing.Point(174, 110)
        Me.cboBeringungZuWiederfund.Name = "cboBeringungZuWiederfund"
        Me.cboBeringungZuWiederfund.Size = New System.Drawing.Size(456, 20)
        Me.cboBeringungZuWiederfund.TabIndex = 2
        Me.cboBeringungZuWiederfund.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AccessibleDescription = "Legt fest, wie der Zeitraum des Winterquartiers bestimmt wird."
        Me.cboZeitraumModus.AccessibleName = "Modus des Winterquartiers"
        Me.cboZeitraumModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboZeitraumModus.IsButtonVisible = False
        Me.cboZeitraumModus.Location = New System.Drawing.Point(174, 175)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.Size = New System.Drawing.Size(456, 20)
        Me.cboZeitraumModus.TabIndex = 3
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AccessibleDescription = "Beginn des Winterquartiers, bei benutzerdefinierten Daten."
        Me.txtWinterStart.AccessibleName = "Winterquartier Start"
        Me.txtWinterStart.IsButtonVisible = False
        Me.txtWinterStart.Location = New System.Drawing.Point(174, 200)
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.Size = New System.Drawing.Size(456, 20)
        Me.txtWinterStart.TabIndex = 4
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AccessibleDescription = "Ende des Winterquartiers, bei benutzerdefinierten Daten."
        Me.txtWinterEnde.AccessibleName = "Winterquartier Ende"
        Me.txtWinterEnde.IsButtonVisible = False
        Me.txtWinterEnde.Location = New System.Drawing.Point(174, 225)
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.Size = New System.Drawing.Size(456, 20)
        Me.txtWinterEnde.TabIndex = 5
        '
        'rootWiederfundhistorie
        '
        Me.rootWiederfundhistorie.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootWiederfundhistorie.GroupBordersVisible = False
        Me.rootWiederfundhistorie.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZeitraumDaten, Me.grpWinterquartier})
        Me.rootWiederfundhistorie.Name = "rootWiederfundhistorie"
        Me.rootWiederfundhistorie.Size = New System.Drawing.Size(666, 353)
        Me.rootWiederfundhistorie.TextVisible = False
        '
        'grpZeitraumDaten
        '
        Me.grpZeitraumDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeringung, Me.itemWiederfund, Me.itemBeringungZuWiederfund})
        Me.grpZeitraumDaten.Location = New System.Drawing.Point(0, 0)
        Me.grpZeitraumDaten.Name = "grpZeitraumDaten"
        Me.grpZeitraumDaten.Size = New System.Drawing.Size(646, 111)
        Me.grpZeitraumDaten.Text = "Zeitraum für zu verwendende Daten"
        '
        'itemBeringung
        '
        Me.itemBeringung.Control = Me.cboBeringung
        Me.itemBeringung.Location = New System.Drawing.Point(0, 0)
        Me.itemBeringung.Name = "itemBeringung"
        Me.itemBeringung.Size = New System.Drawing.Size(622, 25)
        Me.itemBeringung.Text = "&Beringungen"
        '
        'itemWiederfund
        '
        Me.itemWiederfund.Control = Me.cboWiederfund
        Me.itemWiederfund.Location = New System.Drawing.Point(0, 25)
        Me.itemWiederfund.Name = "itemWiederfund"
        Me.itemWiederfund.Size = New System.Drawing.Size(622, 25)
        Me.itemWiederfund.Text = "&Wiederfunde"
        '
        'itemBeringungZuWiederfund
        '
        Me.itemBeringungZuWiederfund.Control = Me.cboBeringungZuWiederfund
        Me.itemBeringungZuWiederfund.Location = New System.Drawing.Point(0, 50)
        Me.itemBeringungZuWiederfund.Name = "itemBeringungZuWiederfund"
        Me.itemBeringungZuWiederfund.Size = New System.Drawing.Size(622, 25)
        Me.itemBeringungZuWiederfund.Text = "Beringung zu Wiederf&und"
        '
        'grpWinterquartier
        '
        Me.grpWinterquartier.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZeitraumModus, Me.itemWinterStart, Me.itemWinterEnde, Me.leerWiederfundhistorie})
        Me.grpWinterquartier.Location = New System.Drawing.Point(0, 111)
        Me.grpWinterquartier.Name = "grpWinterquartier"
        Me.grpWinterquartier.Size = New System.Drawing.Size(646, 222)
        Me.grpWinterquartier.Text = "Zeitraum des Winterquartiers für Arten"
        '
        'itemZeitraumModus
        '
        Me.itemZeitraumModus.Control = Me.cboZeitraumModus
        Me.itemZeitraumModus.Location = New System.Drawing.Point(0, 0)
        Me.itemZeitraumModus.Name = "itemZeitraumModus"
        Me.itemZeitraumModus.Size = New System.Drawing.Size(622, 25)
        Me.itemZeitraumModus.Text = "&Modus"
        '
        'itemWinterStart
        '
        Me.itemWinterStart.Control = Me.txtWinterStart
        Me.itemWinterStart.Location = New System.Drawing.Point(0, 25)
        Me.itemWinterStart.Name = "itemWinterStart"
        Me.itemWinterStart.Size = New System.Drawing.Size(622, 25)
        Me.itemWinterStart.Text = "Winterquartier S&tart"
        '
        'itemWinterEnde
        '
        Me.itemWinterEnde.Control = Me.txtWinterEnde
        Me.itemWinterEnde.Location = New System.Drawing.Point(0, 50)
        Me.itemWinterEnde.Name = "itemWinterEnde"
        Me.itemWinterEnde.Size = New System.Drawing.Size(622, 25)
        Me.itemWinterEnde.Text = "Winterquartier E&nde"
        '
        'leerWiederfundhistorie
        '
        Me.leerWiederfundhistorie.AllowHotTrack = False
        Me.leerWiederfundhistorie.Location = New System.Drawing.Point(0, 76)
        Me.leerWiederfundhistorie.Name = "leerWiederfundhistorie"
        Me.leerWiederfundhistorie.Size = New System.Drawing.Size(622, 111)
        '
        'Page_CoFaktoren
        '
        Me.Page_CoFaktoren.Controls.Add(Me.lcCoFaktoren)
        Me.Page_CoFaktoren.DescriptionText = "Fügen Sie bei Bedarf Zusatzfelder als Co-Faktoren hinzu."
        Me.Page_CoFaktoren.Name = "Page_CoFaktoren"
        Me.Page_CoFaktoren.Size = New System.Drawing.Size(666, 353)
        Me.Page_CoFaktoren.Text = "Co-Faktoren hinzufügen"
        '
        'lcCoFaktoren
        '
        Me.lcCoFaktoren.Controls.Add(Me.lstCoFaktoren)
        Me.lcCoFaktoren.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcCoFaktoren.Location = New System.Drawing.Point(0, 0)
        Me.lcCoFaktoren.Name = "lcCoFaktoren"
        Me.lcCoFaktoren.Root = Me.rootCoFaktoren
        Me.lcCoFaktoren.Size = New System.Drawing.Size(666, 353)
        Me.lcCoFaktoren.TabIndex = 0
        Me.lcCoFaktoren.Text = "lcCoFaktoren"
        '
        'lstCoFaktoren
        '
        Me.lstCoFaktoren.AccessibleDescription = "Die Zusatzfelder, die als Co-Faktoren ausgegeben werden."
        Me.lstCoFaktoren.AccessibleName = "Co-Faktoren"
        Me.lstCoFaktoren.Location = New System.Drawing.Point(24, 76)
        Me.lstCoFaktoren.Name = "lstCoFaktoren"
        Me.lstCoFaktoren.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstCoFaktoren.Size = New System.Drawing.Size(622, 253)
        Me.lstCoFaktoren.TabIndex = 3
        '
        'rootCoFaktoren
        '
        Me.rootCoFaktoren.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootCoFaktoren.GroupBordersVisible = False
        Me.rootCoFaktoren.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpCoFaktoren})
        Me.rootCoFaktoren.Name = "rootCoFaktoren"
        Me.rootCoFaktoren.Size = New System.Drawing.Size(666, 353)
        Me.rootCoFaktoren.TextVisible = False
        '
        'grpCoFaktoren
        '
        Me.grpCoFaktoren.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Co-Faktor hinzufügen", -1, True, Nothing, True, False, True, "AddCoFaktor", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "ausgewählten Co-Faktor entfernen", -1, True, Nothing, True, False, True, "RemoveCoFaktor", -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "alle Co-Faktoren entfernen", -1, True, Nothing, True, False, True, "ClearCoFaktor", -1)})
        Me.grpCoFaktoren.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpCoFaktoren.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCoFaktoren})
        Me.grpCoFaktoren.Location = New System.Drawing.Point(0, 0)
        Me.grpCoFaktoren.Name = "grpCoFaktoren"
        Me.grpCoFaktoren.Size = New System.Drawing.Size(646, 333)
        Me.grpCoFaktoren.Text = "Co-Faktoren"
        '
        'itemCoFaktoren
        '
        Me.itemCoFaktoren.Control = Me.lstCoFaktoren
        Me.itemCoFaktoren.Location = New System.Drawing.Point(0, 0)
        Me.itemCoFaktoren.Name = "itemCoFaktoren"
        Me.itemCoFaktoren.Size = New System.Drawing.Size(622, 301)
        Me.itemCoFaktoren.TextVisible = False
        '
        'Page_Properties
        '
        Me.Page_Properties.Controls.Add(Me.lcProperties)
        Me.Page_Properties.DescriptionText = "Legen Sie die Metadaten für den Export fest."
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties.Text = "Metadaten festlegen"
        '
        'lcProperties
        '
        Me.lcProperties.Controls.Add(Me.txtMetaUntersuchungsgebiet)
        Me.lcProperties.Controls.Add(Me.txtMetaArt)
        Me.lcProperties.Controls.Add(Me.txtMetaBemerkung)
        Me.lcProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcProperties.Name = "lcProperties"
        Me.lcProperties.Root = Me.rootProperties
        Me.lcProperties.Size = New System.Drawing.Size(666, 353)
        Me.lcProperties.TabIndex = 0
        Me.lcProperties.Text = "lcProperties"
        '
        'txtMetaUntersuchungsgebiet
        '
        Me.txtMetaUntersuchungsgebiet.AccessibleDescription = "Der Name des Untersuchungsgebietes für die Metadaten."
        Me.txtMetaUntersuchungsgebiet.AccessibleName = "Name Untersuchungsgebiet"
        Me.txtMetaUntersuchungsgebiet.Location = New System.Drawing.Point(174, 44)
        Me.txtMetaUntersuchungsgebiet.Name = "txtMetaUntersuchungsgebiet"
        Me.txtMetaUntersuchungsgebiet.Size = New System.Drawing.Size(472, 20)
        Me.txtMetaUntersuchungsgebiet.TabIndex = 0
        '
        'txtMetaArt
        '
        Me.txtMetaArt.AccessibleDescription = "Der Name der Art für die Metadaten."
        Me.txtMetaArt.AccessibleName = "Name der Art"
        Me.txtMetaArt.Location = New System.Drawing.Point(174, 69)
        Me.txtMetaArt.Name = "txtMetaArt"
        Me.txtMetaArt.Size = New System.Drawing.Size(472, 20)
        Me.txtMetaArt.TabIndex = 1
        '
        'txtMetaBemerkung
        '
        Me.txtMetaBemerkung.AccessibleDescription = "Die Bemerkung für die Metadaten."
        Me.txtMetaBemerkung.AccessibleName = "Bemerkungen"
        Me.txtMetaBemerkung.Location = New System.Drawing.Point(174, 94)
        Me.txtMetaBemerkung.Name = "txtMetaBemerkung"
        Me.txtMetaBemerkung.Size = New System.Drawing.Size(472, 20)
        Me.txtMetaBemerkung.TabIndex = 2
        '
        'rootProperties
        '
        Me.rootProperties.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootProperties.GroupBordersVisible = False
        Me.rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMetadaten})
        Me.rootProperties.Name = "rootProperties"
        Me.rootProperties.Size = New System.Drawing.Size(666, 353)
        Me.rootProperties.TextVisible = False
        '
        'grpMetadaten
        '
        Me.grpMetadaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMetaUntersuchungsgebiet, Me.itemMetaArt, Me.itemMetaBemerkung, Me.leerProperties})
        Me.grpMetadaten.Location = New System.Drawing.Point(0, 0)
        Me.grpMetadaten.Name = "grpMetadaten"
        Me.grpMetadaten.Size = New System.Drawing.Size(646, 333)
        Me.grpMetadaten.Text = "Metadaten"
        '
        'itemMetaUntersuchungsgebiet
        '
        Me.itemMetaUntersuchungsgebiet.Control = Me.txtMetaUntersuchungsgebiet
        Me.itemMetaUntersuchungsgebiet.Location = New System.Drawing.Point(0, 0)
        Me.itemMetaUntersuchungsgebiet.Name = "itemMetaUntersuchungsgebiet"
        Me.itemMetaUntersuchungsgebiet.Size = New System.Drawing.Size(622, 25)
        Me.itemMetaUntersuchungsgebiet.Text = "Name &Untersuchungsgebiet"
        '
        'itemMetaArt
        '
        Me.itemMetaArt.Control = Me.txtMetaArt
        Me.itemMetaArt.Location = New System.Drawing.Point(0, 25)
        Me.itemMetaArt.Name = "itemMetaArt"
        Me.itemMetaArt.Size = New System.Drawing.Size(622, 25)
        Me.itemMetaArt.Text = "Name der &Art"
        '
        'itemMetaBemerkung
        '
        Me.itemMetaBemerkung.Control = Me.txtMetaBemerkung
        Me.itemMetaBemerkung.Location = New System.Drawing.Point(0, 50)
        Me.itemMetaBemerkung.Name = "itemMetaBemerkung"
        Me.itemMetaBemerkung.Size = New System.Drawing.Size(622, 25)
        Me.itemMetaBemerkung.Text = "&Bemerkungen"
        '
        'leerProperties
        '
        Me.leerProperties.AllowHotTrack = False
        Me.leerProperties.Location = New System.Drawing.Point(0, 75)
        Me.leerProperties.Name = "leerProperties"
        Me.leerProperties.Size = New System.Drawing.Size(622, 226)
        '
        'frmAssiExportCSVBatBase
        '
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportCSVBatBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BatBase-CSV-Datei exportieren"
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMetaBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMetaArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMetaUntersuchungsgebiet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMetadaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMetaBemerkung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMetaArt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMetaUntersuchungsgebiet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcProperties.ResumeLayout(False)
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.itemCoFaktoren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpCoFaktoren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootCoFaktoren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcCoFaktoren.ResumeLayout(False)
        CType(Me.lcCoFaktoren, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_CoFaktoren.ResumeLayout(False)
        CType(Me.leerWiederfundhistorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWinterquartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraumDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootWiederfundhistorie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcWiederfundhistorie.ResumeLayout(False)
        CType(Me.lcWiederfundhistorie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Wiederfundhistorie.ResumeLayout(False)
        CType(Me.leerDatenausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpReferenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenausgabe.ResumeLayout(False)
        CType(Me.lcDatenausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datenausgabe.ResumeLayout(False)
        CType(Me.leerDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseAllDataFromRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemModusCSVAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboModusCSVAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDataFilter.ResumeLayout(False)
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataFilter.ResumeLayout(False)
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFile.ResumeLayout(False)
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOptDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOptFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datasource.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatasource As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOptFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOptDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatasource As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_File As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents rootFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatei As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_DataFilter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDataFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboModusCSVAusgabe As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboUseAllDataFromRingnummer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootDataFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpAusgabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemModusCSVAusgabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahrVon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahrBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseAllDataFromRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDataFilter As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Datenausgabe As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenausgabe As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboEPSG As NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents rootDatenausgabe As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpReferenzsystem As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenausgabe As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Wiederfundhistorie As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcWiederfundhistorie As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboWiederfund As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboBeringungZuWiederfund As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtWinterStart As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtWinterEnde As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootWiederfundhistorie As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZeitraumDaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeringung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWiederfund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeringungZuWiederfund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWinterquartier As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZeitraumModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWinterStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWinterEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerWiederfundhistorie As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_CoFaktoren As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcCoFaktoren As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstCoFaktoren As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootCoFaktoren As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpCoFaktoren As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCoFaktoren As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Properties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtMetaUntersuchungsgebiet As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMetaArt As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtMetaBemerkung As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMetadaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemMetaUntersuchungsgebiet As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMetaArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemMetaBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerProperties As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
