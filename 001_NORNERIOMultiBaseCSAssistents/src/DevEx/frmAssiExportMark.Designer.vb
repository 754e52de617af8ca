Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportMark
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_File = New DevExpress.XtraWizard.WizardPage()
        Me.lcFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.rootFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Properties = New DevExpress.XtraWizard.WizardPage()
        Me.lcProperties = New DevExpress.XtraLayout.LayoutControl()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboUseAllDataFromRingnummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboUseHalbjahre = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemJahrVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahrBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseAllDataFromRingnummer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseHalbjahre = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_DataFilter = New DevExpress.XtraWizard.WizardPage()
        Me.lcDataFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.cboBeringung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboBeringungZuWiederfund = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.rootDataFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZeitraum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeringung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWiederfund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeringungZuWiederfund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerZeitraum = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpWinter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemZeitraumModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWinterStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWinterEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerWinter = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_File.SuspendLayout()
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFile.SuspendLayout()
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties.SuspendLayout()
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcProperties.SuspendLayout()
        CType(Me.txtJahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseAllDataFromRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseHalbjahre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataFilter.SuspendLayout()
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDataFilter.SuspendLayout()
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerWinter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export als Mark-Datei."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_File)
        Me.WizardControl.Controls.Add(Me.Page_Properties)
        Me.WizardControl.Controls.Add(Me.Page_DataFilter)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_File, Me.Page_Properties, Me.Page_DataFilter})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie die Datenquelle für den Export fest."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(600, 281)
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
        Me.lcDatasource.Size = New System.Drawing.Size(600, 281)
        Me.lcDatasource.TabIndex = 0
        Me.lcDatasource.Text = "lcDatasource"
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
        Me.optFilter.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(548, 20)
        Me.optFilter.StyleController = Me.lcDatasource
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
        Me.optDataBase.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(548, 20)
        Me.optDataBase.StyleController = Me.lcDatasource
        Me.optDataBase.TabIndex = 1
        '
        'rootDatasource
        '
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatasource})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(600, 281)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatasource
        '
        Me.grpDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.leerDatasource})
        Me.grpDatasource.Location = New System.Drawing.Point(0, 0)
        Me.grpDatasource.Name = "grpDatasource"
        Me.grpDatasource.Size = New System.Drawing.Size(580, 261)
        Me.grpDatasource.Text = "Datenquelle"
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.optFilter
        Me.itemFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemFilter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Size = New System.Drawing.Size(556, 25)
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
        Me.itemDataBase.Size = New System.Drawing.Size(556, 25)
        Me.itemDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDataBase.TextVisible = False
        '
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 50)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(556, 186)
        '
        'Page_File
        '
        Me.Page_File.Controls.Add(Me.lcFile)
        Me.Page_File.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_File.Name = "Page_File"
        Me.Page_File.Size = New System.Drawing.Size(600, 281)
        Me.Page_File.Text = "Ausgabedatei festlegen"
        '
        'lcFile
        '
        Me.lcFile.Controls.Add(Me.txtFileName)
        Me.lcFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFile.Location = New System.Drawing.Point(0, 0)
        Me.lcFile.Name = "lcFile"
        Me.lcFile.Root = Me.rootFile
        Me.lcFile.Size = New System.Drawing.Size(600, 281)
        Me.lcFile.TabIndex = 0
        Me.lcFile.Text = "lcFile"
        '
        'txtFileName
        '
        Me.txtFileName.AccessibleDescription = "Datei, in die die Daten geschrieben werden."
        Me.txtFileName.AccessibleName = "Ausgabe Mark-Datei"
        Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtFileName.AllowedChars = ""
        Me.txtFileName.IsReadOnly = True
        Me.txtFileName.Location = New System.Drawing.Point(26, 38)
        Me.txtFileName.MaxLength = 0
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.SelectOnFocus = True
        Me.txtFileName.Size = New System.Drawing.Size(548, 21)
        Me.txtFileName.TabIndex = 0
        Me.txtFileName.Value = ""
        '
        'rootFile
        '
        Me.rootFile.GroupBordersVisible = False
        Me.rootFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFile})
        Me.rootFile.Name = "rootFile"
        Me.rootFile.Size = New System.Drawing.Size(600, 281)
        Me.rootFile.TextVisible = False
        '
        'grpFile
        '
        Me.grpFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerFile})
        Me.grpFile.Location = New System.Drawing.Point(0, 0)
        Me.grpFile.Name = "grpFile"
        Me.grpFile.Size = New System.Drawing.Size(580, 261)
        Me.grpFile.Text = "Ausgabe Mark-Datei"
        '
        'itemFileName
        '
        Me.itemFileName.Control = Me.txtFileName
        Me.itemFileName.Location = New System.Drawing.Point(0, 0)
        Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFileName.Name = "itemFileName"
        Me.itemFileName.Size = New System.Drawing.Size(556, 25)
        Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFileName.Text = "&Ausgabedatei"
        '
        'leerFile
        '
        Me.leerFile.AllowHotTrack = False
        Me.leerFile.Location = New System.Drawing.Point(0, 25)
        Me.leerFile.Name = "leerFile"
        Me.leerFile.Size = New System.Drawing.Size(556, 211)
        '
        'Page_Properties
        '
        Me.Page_Properties.Controls.Add(Me.lcProperties)
        Me.Page_Properties.DescriptionText = "Legen Sie den Auswertungszeitraum und die Art der Ausgabe fest."
        Me.Page_Properties.Name = "Page_Properties"
        Me.Page_Properties.Size = New System.Drawing.Size(600, 281)
        Me.Page_Properties.Text = "Exportoptionen festlegen"
        '
        'lcProperties
        '
        Me.lcProperties.Controls.Add(Me.txtJahrVon)
        Me.lcProperties.Controls.Add(Me.txtJahrBis)
        Me.lcProperties.Controls.Add(Me.cboUseAllDataFromRingnummer)
        Me.lcProperties.Controls.Add(Me.cboUseHalbjahre)
        Me.lcProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcProperties.Location = New System.Drawing.Point(0, 0)
        Me.lcProperties.Name = "lcProperties"
        Me.lcProperties.Root = Me.rootProperties
        Me.lcProperties.Size = New System.Drawing.Size(600, 281)
        Me.lcProperties.TabIndex = 0
        Me.lcProperties.Text = "lcProperties"
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AccessibleDescription = "Erstes Jahr, dessen Daten ausgegeben werden."
        Me.txtJahrVon.AccessibleName = "Startjahr"
        Me.txtJahrVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrVon.AllowedChars = ""
        Me.txtJahrVon.Location = New System.Drawing.Point(178, 38)
        Me.txtJahrVon.MaxLength = 0
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.SelectOnFocus = True
        Me.txtJahrVon.Size = New System.Drawing.Size(396, 21)
        Me.txtJahrVon.TabIndex = 0
        Me.txtJahrVon.Value = ""
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AccessibleDescription = "Letztes Jahr, dessen Daten ausgegeben werden."
        Me.txtJahrBis.AccessibleName = "Endjahr"
        Me.txtJahrBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrBis.AllowedChars = ""
        Me.txtJahrBis.Location = New System.Drawing.Point(178, 63)
        Me.txtJahrBis.MaxLength = 0
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.SelectOnFocus = True
        Me.txtJahrBis.Size = New System.Drawing.Size(396, 21)
        Me.txtJahrBis.TabIndex = 1
        Me.txtJahrBis.Value = ""
        '
        'cboUseAllDataFromRingnummer
        '
        Me.cboUseAllDataFromRingnummer.AccessibleDescription = "Berücksichtigt alle Datensätze, die zu einer Ringnummer gehören."
        Me.cboUseAllDataFromRingnummer.AccessibleName = "Alle Daten einer Ringnummer verwenden"
        Me.cboUseAllDataFromRingnummer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboUseAllDataFromRingnummer.Location = New System.Drawing.Point(26, 88)
        Me.cboUseAllDataFromRingnummer.Name = "cboUseAllDataFromRingnummer"
        Me.cboUseAllDataFromRingnummer.SelectOnFocus = True
        Me.cboUseAllDataFromRingnummer.AllowedChars = ""
        Me.cboUseAllDataFromRingnummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.cboUseAllDataFromRingnummer.Size = New System.Drawing.Size(548, 20)
        Me.cboUseAllDataFromRingnummer.TabIndex = 2
        '
        'cboUseHalbjahre
        '
        Me.cboUseHalbjahre.AccessibleDescription = "Gibt die Daten nach Halbjahren getrennt aus."
        Me.cboUseHalbjahre.AccessibleName = "Ausgabe in Halbjahren"
        Me.cboUseHalbjahre.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboUseHalbjahre.Location = New System.Drawing.Point(26, 113)
        Me.cboUseHalbjahre.Name = "cboUseHalbjahre"
        Me.cboUseHalbjahre.SelectOnFocus = True
        Me.cboUseHalbjahre.AllowedChars = ""
        Me.cboUseHalbjahre.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.cboUseHalbjahre.Size = New System.Drawing.Size(548, 20)
        Me.cboUseHalbjahre.TabIndex = 3
        '
        'rootProperties
        '
        Me.rootProperties.GroupBordersVisible = False
        Me.rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpProperties})
        Me.rootProperties.Name = "rootProperties"
        Me.rootProperties.Size = New System.Drawing.Size(600, 281)
        Me.rootProperties.TextVisible = False
        '
        'grpProperties
        '
        Me.grpProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJahrVon, Me.itemJahrBis, Me.itemUseAllDataFromRingnummer, Me.itemUseHalbjahre, Me.leerProperties})
        Me.grpProperties.Location = New System.Drawing.Point(0, 0)
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.Size = New System.Drawing.Size(580, 261)
        Me.grpProperties.Text = "Exportoptionen"
        '
        'itemJahrVon
        '
        Me.itemJahrVon.Control = Me.txtJahrVon
        Me.itemJahrVon.Location = New System.Drawing.Point(0, 0)
        Me.itemJahrVon.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahrVon.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahrVon.Name = "itemJahrVon"
        Me.itemJahrVon.Size = New System.Drawing.Size(556, 25)
        Me.itemJahrVon.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahrVon.Text = "&Startjahr"
        '
        'itemJahrBis
        '
        Me.itemJahrBis.Control = Me.txtJahrBis
        Me.itemJahrBis.Location = New System.Drawing.Point(0, 25)
        Me.itemJahrBis.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahrBis.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahrBis.Name = "itemJahrBis"
        Me.itemJahrBis.Size = New System.Drawing.Size(556, 25)
        Me.itemJahrBis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahrBis.Text = "&Endjahr"
        '
        'itemUseAllDataFromRingnummer
        '
        Me.itemUseAllDataFromRingnummer.Control = Me.cboUseAllDataFromRingnummer
        Me.itemUseAllDataFromRingnummer.Location = New System.Drawing.Point(0, 50)
        Me.itemUseAllDataFromRingnummer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseAllDataFromRingnummer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseAllDataFromRingnummer.Name = "itemUseAllDataFromRingnummer"
        Me.itemUseAllDataFromRingnummer.Size = New System.Drawing.Size(556, 25)
        Me.itemUseAllDataFromRingnummer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseAllDataFromRingnummer.Text = "&Alle Daten einer Ringnummer verwenden"
        '
        'itemUseHalbjahre
        '
        Me.itemUseHalbjahre.Control = Me.cboUseHalbjahre
        Me.itemUseHalbjahre.Location = New System.Drawing.Point(0, 75)
        Me.itemUseHalbjahre.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseHalbjahre.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseHalbjahre.Name = "itemUseHalbjahre"
        Me.itemUseHalbjahre.Size = New System.Drawing.Size(556, 25)
        Me.itemUseHalbjahre.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseHalbjahre.Text = "Ausgabe in &Halbjahren"
        '
        'leerProperties
        '
        Me.leerProperties.AllowHotTrack = False
        Me.leerProperties.Location = New System.Drawing.Point(0, 100)
        Me.leerProperties.Name = "leerProperties"
        Me.leerProperties.Size = New System.Drawing.Size(556, 136)
        '
        'Page_DataFilter
        '
        Me.Page_DataFilter.Controls.Add(Me.lcDataFilter)
        Me.Page_DataFilter.DescriptionText = "Legen Sie fest, aus welchen Zeiträumen die Daten stammen."
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(600, 281)
        Me.Page_DataFilter.Text = "Zeitraum festlegen"
        '
        'lcDataFilter
        '
        Me.lcDataFilter.Controls.Add(Me.cboBeringung)
        Me.lcDataFilter.Controls.Add(Me.cboWiederfund)
        Me.lcDataFilter.Controls.Add(Me.cboBeringungZuWiederfund)
        Me.lcDataFilter.Controls.Add(Me.cboZeitraumModus)
        Me.lcDataFilter.Controls.Add(Me.txtWinterStart)
        Me.lcDataFilter.Controls.Add(Me.txtWinterEnde)
        Me.lcDataFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDataFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcDataFilter.Name = "lcDataFilter"
        Me.lcDataFilter.Root = Me.rootDataFilter
        Me.lcDataFilter.Size = New System.Drawing.Size(600, 281)
        Me.lcDataFilter.TabIndex = 0
        Me.lcDataFilter.Text = "lcDataFilter"
        '
        'cboBeringung
        '
        Me.cboBeringung.AccessibleDescription = "Zeitraum, aus dem die Beringungen stammen."
        Me.cboBeringung.AccessibleName = "Beringungen"
        Me.cboBeringung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBeringung.AllowedChars = ""
        Me.cboBeringung.Location = New System.Drawing.Point(178, 38)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.SelectOnFocus = True
        Me.cboBeringung.Size = New System.Drawing.Size(396, 21)
        Me.cboBeringung.TabIndex = 0
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AccessibleDescription = "Zeitraum, aus dem die Wiederfunde stammen."
        Me.cboWiederfund.AccessibleName = "Wiederfunde"
        Me.cboWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboWiederfund.AllowedChars = ""
        Me.cboWiederfund.Location = New System.Drawing.Point(178, 63)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.SelectOnFocus = True
        Me.cboWiederfund.Size = New System.Drawing.Size(396, 21)
        Me.cboWiederfund.TabIndex = 1
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'cboBeringungZuWiederfund
        '
        Me.cboBeringungZuWiederfund.AccessibleDescription = "Legt fest, welche Wiederfunde zu einer Beringung ausgegeben werden."
        Me.cboBeringungZuWiederfund.AccessibleName = "Beringung zu Wiederfund"
        Me.cboBeringungZuWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBeringungZuWiederfund.AllowedChars = ""
        Me.cboBeringungZuWiederfund.Location = New System.Drawing.Point(178, 88)
        Me.cboBeringungZuWiederfund.Name = "cboBeringungZuWiederfund"
        Me.cboBeringungZuWiederfund.SelectOnFocus = True
        Me.cboBeringungZuWiederfund.Size = New System.Drawing.Size(396, 21)
        Me.cboBeringungZuWiederfund.TabIndex = 2
        Me.cboBeringungZuWiederfund.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AccessibleDescription = "Legt fest, wie der Zeitraum des Winterquartieres bestimmt wird."
        Me.cboZeitraumModus.AccessibleName = "Modus"
        Me.cboZeitraumModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboZeitraumModus.AllowedChars = ""
        Me.cboZeitraumModus.Location = New System.Drawing.Point(178, 163)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.SelectOnFocus = True
        Me.cboZeitraumModus.Size = New System.Drawing.Size(396, 21)
        Me.cboZeitraumModus.TabIndex = 3
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AccessibleDescription = "Beginn des Winterquartieres als Tag und Monat."
        Me.txtWinterStart.AccessibleName = "Winterquartier Start"
        Me.txtWinterStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterStart.AllowedChars = ""
        Me.txtWinterStart.Location = New System.Drawing.Point(178, 188)
        Me.txtWinterStart.MaxLength = 0
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.SelectOnFocus = True
        Me.txtWinterStart.Size = New System.Drawing.Size(396, 21)
        Me.txtWinterStart.TabIndex = 4
        Me.txtWinterStart.Value = ""
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AccessibleDescription = "Ende des Winterquartieres als Tag und Monat."
        Me.txtWinterEnde.AccessibleName = "Winterquartier Ende"
        Me.txtWinterEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterEnde.AllowedChars = ""
        Me.txtWinterEnde.Location = New System.Drawing.Point(178, 213)
        Me.txtWinterEnde.MaxLength = 0
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.SelectOnFocus = True
        Me.txtWinterEnde.Size = New System.Drawing.Size(396, 21)
        Me.txtWinterEnde.TabIndex = 5
        Me.txtWinterEnde.Value = ""
        '
        'rootDataFilter
        '
        Me.rootDataFilter.GroupBordersVisible = False
        Me.rootDataFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZeitraum, Me.grpWinter})
        Me.rootDataFilter.Name = "rootDataFilter"
        Me.rootDataFilter.Size = New System.Drawing.Size(600, 281)
        Me.rootDataFilter.TextVisible = False
        '
        'grpZeitraum
        '
        Me.grpZeitraum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeringung, Me.itemWiederfund, Me.itemBeringungZuWiederfund, Me.leerZeitraum})
        Me.grpZeitraum.Location = New System.Drawing.Point(0, 0)
        Me.grpZeitraum.Name = "grpZeitraum"
        Me.grpZeitraum.Size = New System.Drawing.Size(580, 130)
        Me.grpZeitraum.Text = "Zeitraum für zu verwendende Daten"
        '
        'itemBeringung
        '
        Me.itemBeringung.Control = Me.cboBeringung
        Me.itemBeringung.Location = New System.Drawing.Point(0, 0)
        Me.itemBeringung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeringung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeringung.Name = "itemBeringung"
        Me.itemBeringung.Size = New System.Drawing.Size(556, 25)
        Me.itemBeringung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeringung.Text = "&Beringungen"
        '
        'itemWiederfund
        '
        Me.itemWiederfund.Control = Me.cboWiederfund
        Me.itemWiederfund.Location = New System.Drawing.Point(0, 25)
        Me.itemWiederfund.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWiederfund.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWiederfund.Name = "itemWiederfund"
        Me.itemWiederfund.Size = New System.Drawing.Size(556, 25)
        Me.itemWiederfund.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWiederfund.Text = "&Wiederfunde"
        '
        'itemBeringungZuWiederfund
        '
        Me.itemBeringungZuWiederfund.Control = Me.cboBeringungZuWiederfund
        Me.itemBeringungZuWiederfund.Location = New System.Drawing.Point(0, 50)
        Me.itemBeringungZuWiederfund.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeringungZuWiederfund.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeringungZuWiederfund.Name = "itemBeringungZuWiederfund"
        Me.itemBeringungZuWiederfund.Size = New System.Drawing.Size(556, 25)
        Me.itemBeringungZuWiederfund.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeringungZuWiederfund.Text = "Beringung &zu Wiederfund"
        '
        'leerZeitraum
        '
        Me.leerZeitraum.AllowHotTrack = False
        Me.leerZeitraum.Location = New System.Drawing.Point(0, 75)
        Me.leerZeitraum.Name = "leerZeitraum"
        Me.leerZeitraum.Size = New System.Drawing.Size(556, 30)
        '
        'grpWinter
        '
        Me.grpWinter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZeitraumModus, Me.itemWinterStart, Me.itemWinterEnde, Me.leerWinter})
        Me.grpWinter.Location = New System.Drawing.Point(0, 130)
        Me.grpWinter.Name = "grpWinter"
        Me.grpWinter.Size = New System.Drawing.Size(580, 131)
        Me.grpWinter.Text = "Zeitraum des Winterquartiers für Arten"
        '
        'itemZeitraumModus
        '
        Me.itemZeitraumModus.Control = Me.cboZeitraumModus
        Me.itemZeitraumModus.Location = New System.Drawing.Point(0, 0)
        Me.itemZeitraumModus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumModus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumModus.Name = "itemZeitraumModus"
        Me.itemZeitraumModus.Size = New System.Drawing.Size(556, 25)
        Me.itemZeitraumModus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumModus.Text = "&Modus"
        '
        'itemWinterStart
        '
        Me.itemWinterStart.Control = Me.txtWinterStart
        Me.itemWinterStart.Location = New System.Drawing.Point(0, 25)
        Me.itemWinterStart.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWinterStart.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWinterStart.Name = "itemWinterStart"
        Me.itemWinterStart.Size = New System.Drawing.Size(556, 25)
        Me.itemWinterStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWinterStart.Text = "Winterquartier &Start"
        '
        'itemWinterEnde
        '
        Me.itemWinterEnde.Control = Me.txtWinterEnde
        Me.itemWinterEnde.Location = New System.Drawing.Point(0, 50)
        Me.itemWinterEnde.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWinterEnde.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWinterEnde.Name = "itemWinterEnde"
        Me.itemWinterEnde.Size = New System.Drawing.Size(556, 25)
        Me.itemWinterEnde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWinterEnde.Text = "Winterquartier &Ende"
        '
        'leerWinter
        '
        Me.leerWinter.AllowHotTrack = False
        Me.leerWinter.Location = New System.Drawing.Point(0, 75)
        Me.leerWinter.Name = "leerWinter"
        Me.leerWinter.Size = New System.Drawing.Size(556, 31)
        '
        'frmAssiExportMark
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMark"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mark-Datei exportieren"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_File.ResumeLayout(False)
        CType(Me.lcFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFile.ResumeLayout(False)
        CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties.ResumeLayout(False)
        CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcProperties.ResumeLayout(False)
        CType(Me.txtJahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseAllDataFromRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseHalbjahre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataFilter.ResumeLayout(False)
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDataFilter.ResumeLayout(False)
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerWinter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatasource As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatasource As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_File As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents rootFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Properties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtJahrVon As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtJahrBis As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents cboUseAllDataFromRingnummer As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboUseHalbjahre As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemJahrVon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahrBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseAllDataFromRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseHalbjahre As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerProperties As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_DataFilter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDataFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboWiederfund As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboBeringungZuWiederfund As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtWinterStart As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtWinterEnde As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootDataFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZeitraum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeringung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWiederfund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeringungZuWiederfund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZeitraum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents grpWinter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZeitraumModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWinterStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWinterEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerWinter As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
