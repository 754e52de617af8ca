#Region "Imports"

Imports NORNERIO.Standard.Controls.DevEx

#End Region ' Imports

Namespace DevEx

Partial Class frmAssiImportFileBeobachtungen
  Inherits frmBase

#Region "Windows Form Designer generated code"

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Dim ButtonImageOptions1 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions2 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions3 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Dim ButtonImageOptions4 As DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions = New DevExpress.XtraEditors.ButtonsPanelControl.ButtonImageOptions()
    Me.components = New System.ComponentModel.Container()
    Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
    Me.Page_File = New DevExpress.XtraWizard.WizardPage()
    Me.lcFile = New DevExpress.XtraLayout.LayoutControl()
    Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
    Me.cboDataTable = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.rootFile = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grp_File = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemDataTable = New DevExpress.XtraLayout.LayoutControlItem()
    Me.leerFile = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.Page_Fundpunkt = New DevExpress.XtraWizard.WizardPage()
    Me.lcFundpunkt = New DevExpress.XtraLayout.LayoutControl()
    Me.txt_Standard_EPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
    Me.txt_Standard_Toleranz = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
    Me.txt_FieldName_X = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_Y = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_EPSG = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_Toleranz = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_MTB = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_MTBQ = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_Rasterwert = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.rootFundpunkt = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpStandardwerte = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemStandardEPSG = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemStandardToleranz = New DevExpress.XtraLayout.LayoutControlItem()
    Me.grp_Fundpunkt = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemFieldX = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldY = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldEPSG = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldToleranz = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldMTB = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldMTBQ = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldRasterwert = New DevExpress.XtraLayout.LayoutControlItem()
    Me.leerFundpunkt = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.Page_Fundort = New DevExpress.XtraWizard.WizardPage()
    Me.lcFundort = New DevExpress.XtraLayout.LayoutControl()
    Me.optOrtszuordnung_Keine = New DevExpress.XtraEditors.CheckEdit()
    Me.optOrtszuordnung_Referenz = New DevExpress.XtraEditors.CheckEdit()
    Me.optOrtszuordnung_Basisort = New DevExpress.XtraEditors.CheckEdit()
    Me.txt_FieldName_Ortsbezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_OrtsbezeichnungZusatz = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_GUID_Ort = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_Biotop = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_Region = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txt_FieldName_Hoehe = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.rootFundort = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpOrtszuordnung = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemOrtKeine = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemOrtReferenz = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemOrtBasisort = New DevExpress.XtraLayout.LayoutControlItem()
    Me.grpOrtsinformationen = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemFieldOrtsbezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldOrtsbezeichnungZusatz = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldGUIDOrt = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldBiotop = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldRegion = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemFieldHoehe = New DevExpress.XtraLayout.LayoutControlItem()
    Me.leerFundort = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.Page_FieldMapping = New DevExpress.XtraWizard.WizardPage()
    Me.lcFieldMapping = New DevExpress.XtraLayout.LayoutControl()
    Me.DataGrid_FieldMapping = New NORNERIO.Standard.Controls.DevEx.GridEx()
    Me.rootFieldMapping = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grp_FieldMapping = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemFieldMapping = New DevExpress.XtraLayout.LayoutControlItem()
    Me.Page_ReferenceMapping = New DevExpress.XtraWizard.WizardPage()
    Me.lcReferenceMapping = New DevExpress.XtraLayout.LayoutControl()
    Me.cboValueMapping = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.DataGrid_ValueMapping = New NORNERIO.Standard.Controls.DevEx.GridEx()
    Me.rootReferenceMapping = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grp_ReferenceMapping = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemValueMapping = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemValueMappingGrid = New DevExpress.XtraLayout.LayoutControlItem()
    Me.Page_Properties = New DevExpress.XtraWizard.WizardPage()
    Me.lcProperties = New DevExpress.XtraLayout.LayoutControl()
    Me.chkEscapeOptimizeBeobachterNames = New DevExpress.XtraEditors.CheckEdit()
    Me.rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpImportoptionen = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemEscapeOptimize = New DevExpress.XtraLayout.LayoutControlItem()
    Me.leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.WizardControl.SuspendLayout()
    Me.Page_File.SuspendLayout()
    CType(Me.lcFile, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcFile.SuspendLayout()
    CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboDataTable, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootFile, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grp_File, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemDataTable, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.leerFile, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_Fundpunkt.SuspendLayout()
    CType(Me.lcFundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcFundpunkt.SuspendLayout()
    CType(Me.txt_Standard_EPSG, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_Standard_Toleranz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_X, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Y, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_EPSG, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Toleranz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_MTB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_MTBQ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Rasterwert, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootFundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpStandardwerte, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemStandardEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemStandardToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grp_Fundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldX, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldY, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldMTB, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldMTBQ, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldRasterwert, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.leerFundpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_Fundort.SuspendLayout()
    CType(Me.lcFundort, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcFundort.SuspendLayout()
    CType(Me.optOrtszuordnung_Keine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.optOrtszuordnung_Referenz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.optOrtszuordnung_Basisort.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Ortsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_OrtsbezeichnungZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_GUID_Ort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Biotop, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Region, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txt_FieldName_Hoehe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootFundort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpOrtszuordnung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemOrtKeine, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemOrtReferenz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemOrtBasisort, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpOrtsinformationen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldOrtsbezeichnung, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldOrtsbezeichnungZusatz, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldGUIDOrt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldRegion, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldHoehe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.leerFundort, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_FieldMapping.SuspendLayout()
    CType(Me.lcFieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcFieldMapping.SuspendLayout()
    CType(Me.DataGrid_FieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootFieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grp_FieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFieldMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_ReferenceMapping.SuspendLayout()
    CType(Me.lcReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcReferenceMapping.SuspendLayout()
    CType(Me.cboValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemValueMapping, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemValueMappingGrid, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_Properties.SuspendLayout()
    CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcProperties.SuspendLayout()
    CType(Me.chkEscapeOptimizeBeobachterNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpImportoptionen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemEscapeOptimize, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'WizardControl
    '
    Me.WizardControl.Controls.Add(Me.Page_File)
    Me.WizardControl.Controls.Add(Me.Page_Fundpunkt)
    Me.WizardControl.Controls.Add(Me.Page_Fundort)
    Me.WizardControl.Controls.Add(Me.Page_FieldMapping)
    Me.WizardControl.Controls.Add(Me.Page_ReferenceMapping)
    Me.WizardControl.Controls.Add(Me.Page_Properties)
    Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WizardControl.Location = New System.Drawing.Point(0, 0)
    Me.WizardControl.Name = "WizardControl"
    Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_File, Me.Page_Fundpunkt, Me.Page_Fundort, Me.Page_FieldMapping, Me.Page_ReferenceMapping, Me.Page_Properties})
    Me.WizardControl.Size = New System.Drawing.Size(700, 520)
    Me.WizardControl.TabIndex = 0
    '
    'Page_File
    '
    Me.Page_File.Controls.Add(Me.lcFile)
    Me.Page_File.DescriptionText = "Wählen Sie die Importdatei aus."
    Me.Page_File.Name = "Page_File"
    Me.Page_File.Size = New System.Drawing.Size(666, 353)
    Me.Page_File.Text = "Quelldatei"
    '
    'lcFile
    '
    Me.lcFile.Controls.Add(Me.txtFileName)
    Me.lcFile.Controls.Add(Me.cboDataTable)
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
    Me.txtFileName.AccessibleDescription = "Datei, aus der die Beobachtungen gelesen werden."
    Me.txtFileName.AccessibleName = "Importdatei"
    Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtFileName.AllowedChars = ""
    Me.txtFileName.Location = New System.Drawing.Point(139, 38)
    Me.txtFileName.MaxLength = 0
    Me.txtFileName.Name = "txtFileName"
    Me.txtFileName.SelectOnFocus = True
    Me.txtFileName.Size = New System.Drawing.Size(503, 21)
    Me.txtFileName.TabIndex = 0
    Me.txtFileName.Value = ""
    '
    'cboDataTable
    '
    Me.cboDataTable.AccessibleDescription = "Tabellenblatt oder Tabelle innerhalb der Importdatei."
    Me.cboDataTable.AccessibleName = "Tabellenblatt"
    Me.cboDataTable.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboDataTable.IsButtonVisible = False
    Me.cboDataTable.Location = New System.Drawing.Point(139, 63)
    Me.cboDataTable.Name = "cboDataTable"
    Me.cboDataTable.Size = New System.Drawing.Size(503, 21)
    Me.cboDataTable.TabIndex = 1
    Me.cboDataTable.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboDataTable.Value = ""
    '
    'rootFile
    '
    Me.rootFile.GroupBordersVisible = False
    Me.rootFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_File})
    Me.rootFile.Name = "rootFile"
    Me.rootFile.Size = New System.Drawing.Size(666, 353)
    Me.rootFile.TextVisible = False
    '
    'grp_File
    '
    Me.grp_File.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.itemDataTable, Me.leerFile})
    Me.grp_File.Location = New System.Drawing.Point(0, 0)
    Me.grp_File.Name = "grp_File"
    Me.grp_File.Size = New System.Drawing.Size(646, 333)
    Me.grp_File.Text = "Quelldatei auswählen"
    '
    'itemFileName
    '
    Me.itemFileName.Control = Me.txtFileName
    Me.itemFileName.Location = New System.Drawing.Point(0, 0)
    Me.itemFileName.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFileName.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFileName.Name = "itemFileName"
    Me.itemFileName.Size = New System.Drawing.Size(622, 25)
    Me.itemFileName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFileName.Text = "&Importdatei"
    '
    'itemDataTable
    '
    Me.itemDataTable.Control = Me.cboDataTable
    Me.itemDataTable.Location = New System.Drawing.Point(0, 25)
    Me.itemDataTable.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemDataTable.MinSize = New System.Drawing.Size(54, 25)
    Me.itemDataTable.Name = "itemDataTable"
    Me.itemDataTable.Size = New System.Drawing.Size(622, 25)
    Me.itemDataTable.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemDataTable.Text = "&Tabellenblatt"
    '
    'leerFile
    '
    Me.leerFile.AllowHotTrack = False
    Me.leerFile.Location = New System.Drawing.Point(0, 50)
    Me.leerFile.Name = "leerFile"
    Me.leerFile.Size = New System.Drawing.Size(622, 258)
    '
    'Page_Fundpunkt
    '
    Me.Page_Fundpunkt.Controls.Add(Me.lcFundpunkt)
    Me.Page_Fundpunkt.DescriptionText = "Legen Sie die Eigenschaften zur Erstellung der Fundpunkte fest."
    Me.Page_Fundpunkt.Name = "Page_Fundpunkt"
    Me.Page_Fundpunkt.Size = New System.Drawing.Size(666, 353)
    Me.Page_Fundpunkt.Text = "Fundpunkt"
    '
    'lcFundpunkt
    '
    Me.lcFundpunkt.Controls.Add(Me.txt_Standard_EPSG)
    Me.lcFundpunkt.Controls.Add(Me.txt_Standard_Toleranz)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_X)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_Y)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_EPSG)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_Toleranz)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_MTB)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_MTBQ)
    Me.lcFundpunkt.Controls.Add(Me.txt_FieldName_Rasterwert)
    Me.lcFundpunkt.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcFundpunkt.Location = New System.Drawing.Point(0, 0)
    Me.lcFundpunkt.Name = "lcFundpunkt"
    Me.lcFundpunkt.Root = Me.rootFundpunkt
    Me.lcFundpunkt.Size = New System.Drawing.Size(666, 353)
    Me.lcFundpunkt.TabIndex = 0
    Me.lcFundpunkt.Text = "lcFundpunkt"
    '
    'txt_Standard_EPSG
    '
    Me.txt_Standard_EPSG.AccessibleDescription = "Referenzsystem, das gilt, wenn die Datei keines mitbringt."
    Me.txt_Standard_EPSG.AccessibleName = "Referenzsystem"
    Me.txt_Standard_EPSG.Location = New System.Drawing.Point(204, 45)
    Me.txt_Standard_EPSG.Name = "txt_Standard_EPSG"
    Me.txt_Standard_EPSG.Size = New System.Drawing.Size(438, 21)
    Me.txt_Standard_EPSG.TabIndex = 0
    '
    'txt_Standard_Toleranz
    '
    Me.txt_Standard_Toleranz.AccessibleDescription = "Toleranz, die gilt, wenn die Datei keine mitbringt."
    Me.txt_Standard_Toleranz.AccessibleName = "Toleranz"
    Me.txt_Standard_Toleranz.Location = New System.Drawing.Point(204, 70)
    Me.txt_Standard_Toleranz.Name = "txt_Standard_Toleranz"
    Me.txt_Standard_Toleranz.Size = New System.Drawing.Size(438, 21)
    Me.txt_Standard_Toleranz.TabIndex = 1
    Me.txt_Standard_Toleranz.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.DropDownList
    '
    'txt_FieldName_X
    '
    Me.txt_FieldName_X.AccessibleDescription = "Feld der Quelldatei mit dem Rechtswert."
    Me.txt_FieldName_X.AccessibleName = "X"
    Me.txt_FieldName_X.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_X.IsButtonVisible = False
    Me.txt_FieldName_X.Location = New System.Drawing.Point(204, 120)
    Me.txt_FieldName_X.Name = "txt_FieldName_X"
    Me.txt_FieldName_X.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_X.TabIndex = 2
    Me.txt_FieldName_X.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_X.Value = ""
    '
    'txt_FieldName_Y
    '
    Me.txt_FieldName_Y.AccessibleDescription = "Feld der Quelldatei mit dem Hochwert."
    Me.txt_FieldName_Y.AccessibleName = "Y"
    Me.txt_FieldName_Y.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Y.IsButtonVisible = False
    Me.txt_FieldName_Y.Location = New System.Drawing.Point(204, 145)
    Me.txt_FieldName_Y.Name = "txt_FieldName_Y"
    Me.txt_FieldName_Y.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Y.TabIndex = 3
    Me.txt_FieldName_Y.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Y.Value = ""
    '
    'txt_FieldName_EPSG
    '
    Me.txt_FieldName_EPSG.AccessibleDescription = "Feld der Quelldatei mit dem EPSG-Code."
    Me.txt_FieldName_EPSG.AccessibleName = "EPSG"
    Me.txt_FieldName_EPSG.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_EPSG.IsButtonVisible = False
    Me.txt_FieldName_EPSG.Location = New System.Drawing.Point(204, 170)
    Me.txt_FieldName_EPSG.Name = "txt_FieldName_EPSG"
    Me.txt_FieldName_EPSG.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_EPSG.TabIndex = 4
    Me.txt_FieldName_EPSG.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_EPSG.Value = ""
    '
    'txt_FieldName_Toleranz
    '
    Me.txt_FieldName_Toleranz.AccessibleDescription = "Feld der Quelldatei mit der Toleranz."
    Me.txt_FieldName_Toleranz.AccessibleName = "Toleranz"
    Me.txt_FieldName_Toleranz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Toleranz.IsButtonVisible = False
    Me.txt_FieldName_Toleranz.Location = New System.Drawing.Point(204, 195)
    Me.txt_FieldName_Toleranz.Name = "txt_FieldName_Toleranz"
    Me.txt_FieldName_Toleranz.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Toleranz.TabIndex = 5
    Me.txt_FieldName_Toleranz.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Toleranz.Value = ""
    '
    'txt_FieldName_MTB
    '
    Me.txt_FieldName_MTB.AccessibleDescription = "Feld der Quelldatei mit dem Messtischblatt."
    Me.txt_FieldName_MTB.AccessibleName = "MTB"
    Me.txt_FieldName_MTB.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_MTB.IsButtonVisible = False
    Me.txt_FieldName_MTB.Location = New System.Drawing.Point(204, 220)
    Me.txt_FieldName_MTB.Name = "txt_FieldName_MTB"
    Me.txt_FieldName_MTB.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_MTB.TabIndex = 6
    Me.txt_FieldName_MTB.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_MTB.Value = ""
    '
    'txt_FieldName_MTBQ
    '
    Me.txt_FieldName_MTBQ.AccessibleDescription = "Feld der Quelldatei mit dem Quadranten."
    Me.txt_FieldName_MTBQ.AccessibleName = "MTBQ"
    Me.txt_FieldName_MTBQ.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_MTBQ.IsButtonVisible = False
    Me.txt_FieldName_MTBQ.Location = New System.Drawing.Point(204, 245)
    Me.txt_FieldName_MTBQ.Name = "txt_FieldName_MTBQ"
    Me.txt_FieldName_MTBQ.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_MTBQ.TabIndex = 7
    Me.txt_FieldName_MTBQ.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_MTBQ.Value = ""
    '
    'txt_FieldName_Rasterwert
    '
    Me.txt_FieldName_Rasterwert.AccessibleDescription = "Feld der Quelldatei mit dem Rasterwert."
    Me.txt_FieldName_Rasterwert.AccessibleName = "Rasterwert"
    Me.txt_FieldName_Rasterwert.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Rasterwert.IsButtonVisible = False
    Me.txt_FieldName_Rasterwert.Location = New System.Drawing.Point(204, 270)
    Me.txt_FieldName_Rasterwert.Name = "txt_FieldName_Rasterwert"
    Me.txt_FieldName_Rasterwert.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Rasterwert.TabIndex = 8
    Me.txt_FieldName_Rasterwert.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Rasterwert.Value = ""
    '
    'rootFundpunkt
    '
    Me.rootFundpunkt.GroupBordersVisible = False
    Me.rootFundpunkt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpStandardwerte, Me.grp_Fundpunkt})
    Me.rootFundpunkt.Name = "rootFundpunkt"
    Me.rootFundpunkt.Size = New System.Drawing.Size(666, 353)
    Me.rootFundpunkt.TextVisible = False
    '
    'grpStandardwerte
    '
    Me.grpStandardwerte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStandardEPSG, Me.itemStandardToleranz})
    Me.grpStandardwerte.Location = New System.Drawing.Point(0, 0)
    Me.grpStandardwerte.Name = "grpStandardwerte"
    Me.grpStandardwerte.Size = New System.Drawing.Size(646, 76)
    Me.grpStandardwerte.Text = "Definition der Fundpunkte (Standardwerte für die Importdatei)"
    '
    'itemStandardEPSG
    '
    Me.itemStandardEPSG.Control = Me.txt_Standard_EPSG
    Me.itemStandardEPSG.Location = New System.Drawing.Point(0, 0)
    Me.itemStandardEPSG.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemStandardEPSG.MinSize = New System.Drawing.Size(54, 25)
    Me.itemStandardEPSG.Name = "itemStandardEPSG"
    Me.itemStandardEPSG.Size = New System.Drawing.Size(622, 25)
    Me.itemStandardEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemStandardEPSG.Text = "&Referenzsystem"
    '
    'itemStandardToleranz
    '
    Me.itemStandardToleranz.Control = Me.txt_Standard_Toleranz
    Me.itemStandardToleranz.Location = New System.Drawing.Point(0, 25)
    Me.itemStandardToleranz.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemStandardToleranz.MinSize = New System.Drawing.Size(54, 25)
    Me.itemStandardToleranz.Name = "itemStandardToleranz"
    Me.itemStandardToleranz.Size = New System.Drawing.Size(622, 25)
    Me.itemStandardToleranz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemStandardToleranz.Text = "&Toleranz"
    '
    'grp_Fundpunkt
    '
    Me.grp_Fundpunkt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFieldX, Me.itemFieldY, Me.itemFieldEPSG, Me.itemFieldToleranz, Me.itemFieldMTB, Me.itemFieldMTBQ, Me.itemFieldRasterwert, Me.leerFundpunkt})
    Me.grp_Fundpunkt.Location = New System.Drawing.Point(0, 76)
    Me.grp_Fundpunkt.Name = "grp_Fundpunkt"
    Me.grp_Fundpunkt.Size = New System.Drawing.Size(646, 257)
    Me.grp_Fundpunkt.Text = "Definition der Fundpunkte (Tabellenwerte aus der Importdatei)"
    '
    'itemFieldX
    '
    Me.itemFieldX.Control = Me.txt_FieldName_X
    Me.itemFieldX.Location = New System.Drawing.Point(0, 0)
    Me.itemFieldX.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldX.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldX.Name = "itemFieldX"
    Me.itemFieldX.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldX.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldX.Text = "&X"
    '
    'itemFieldY
    '
    Me.itemFieldY.Control = Me.txt_FieldName_Y
    Me.itemFieldY.Location = New System.Drawing.Point(0, 25)
    Me.itemFieldY.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldY.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldY.Name = "itemFieldY"
    Me.itemFieldY.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldY.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldY.Text = "&Y"
    '
    'itemFieldEPSG
    '
    Me.itemFieldEPSG.Control = Me.txt_FieldName_EPSG
    Me.itemFieldEPSG.Location = New System.Drawing.Point(0, 50)
    Me.itemFieldEPSG.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldEPSG.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldEPSG.Name = "itemFieldEPSG"
    Me.itemFieldEPSG.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldEPSG.Text = "&EPSG"
    '
    'itemFieldToleranz
    '
    Me.itemFieldToleranz.Control = Me.txt_FieldName_Toleranz
    Me.itemFieldToleranz.Location = New System.Drawing.Point(0, 75)
    Me.itemFieldToleranz.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldToleranz.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldToleranz.Name = "itemFieldToleranz"
    Me.itemFieldToleranz.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldToleranz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldToleranz.Text = "T&oleranz"
    '
    'itemFieldMTB
    '
    Me.itemFieldMTB.Control = Me.txt_FieldName_MTB
    Me.itemFieldMTB.Location = New System.Drawing.Point(0, 100)
    Me.itemFieldMTB.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldMTB.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldMTB.Name = "itemFieldMTB"
    Me.itemFieldMTB.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldMTB.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldMTB.Text = "&MTB"
    '
    'itemFieldMTBQ
    '
    Me.itemFieldMTBQ.Control = Me.txt_FieldName_MTBQ
    Me.itemFieldMTBQ.Location = New System.Drawing.Point(0, 125)
    Me.itemFieldMTBQ.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldMTBQ.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldMTBQ.Name = "itemFieldMTBQ"
    Me.itemFieldMTBQ.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldMTBQ.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldMTBQ.Text = "MTB&Q"
    '
    'itemFieldRasterwert
    '
    Me.itemFieldRasterwert.Control = Me.txt_FieldName_Rasterwert
    Me.itemFieldRasterwert.Location = New System.Drawing.Point(0, 150)
    Me.itemFieldRasterwert.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldRasterwert.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldRasterwert.Name = "itemFieldRasterwert"
    Me.itemFieldRasterwert.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldRasterwert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldRasterwert.Text = "R&asterwert"
    '
    'leerFundpunkt
    '
    Me.leerFundpunkt.AllowHotTrack = False
    Me.leerFundpunkt.Location = New System.Drawing.Point(0, 166)
    Me.leerFundpunkt.Name = "leerFundpunkt"
    Me.leerFundpunkt.Size = New System.Drawing.Size(622, 56)
    '
    'Page_Fundort
    '
    Me.Page_Fundort.Controls.Add(Me.lcFundort)
    Me.Page_Fundort.DescriptionText = "Legen Sie die Eigenschaften zur Erstellung der Ortsinformationen fest."
    Me.Page_Fundort.Name = "Page_Fundort"
    Me.Page_Fundort.Size = New System.Drawing.Size(666, 353)
    Me.Page_Fundort.Text = "Fundort"
    '
    'lcFundort
    '
    Me.lcFundort.Controls.Add(Me.optOrtszuordnung_Keine)
    Me.lcFundort.Controls.Add(Me.optOrtszuordnung_Referenz)
    Me.lcFundort.Controls.Add(Me.optOrtszuordnung_Basisort)
    Me.lcFundort.Controls.Add(Me.txt_FieldName_Ortsbezeichnung)
    Me.lcFundort.Controls.Add(Me.txt_FieldName_OrtsbezeichnungZusatz)
    Me.lcFundort.Controls.Add(Me.txt_FieldName_GUID_Ort)
    Me.lcFundort.Controls.Add(Me.txt_FieldName_Biotop)
    Me.lcFundort.Controls.Add(Me.txt_FieldName_Region)
    Me.lcFundort.Controls.Add(Me.txt_FieldName_Hoehe)
    Me.lcFundort.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcFundort.Location = New System.Drawing.Point(0, 0)
    Me.lcFundort.Name = "lcFundort"
    Me.lcFundort.Root = Me.rootFundort
    Me.lcFundort.Size = New System.Drawing.Size(666, 353)
    Me.lcFundort.TabIndex = 0
    Me.lcFundort.Text = "lcFundort"
    '
    'optOrtszuordnung_Keine
    '
    Me.optOrtszuordnung_Keine.AccessibleDescription = "Legt keine Ortszuordnung an."
    Me.optOrtszuordnung_Keine.AccessibleName = "Keine Ortszuordnung herstellen"
    Me.optOrtszuordnung_Keine.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
    Me.optOrtszuordnung_Keine.EditValue = True
    Me.optOrtszuordnung_Keine.Location = New System.Drawing.Point(26, 45)
    Me.optOrtszuordnung_Keine.Name = "optOrtszuordnung_Keine"
    Me.optOrtszuordnung_Keine.Properties.Caption = "&Keine Ortszuordnung herstellen"
    Me.optOrtszuordnung_Keine.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.optOrtszuordnung_Keine.Properties.RadioGroupIndex = 1
    Me.optOrtszuordnung_Keine.Size = New System.Drawing.Size(616, 20)
    Me.optOrtszuordnung_Keine.StyleController = Me.lcFundort
    Me.optOrtszuordnung_Keine.TabIndex = 0
    '
    'optOrtszuordnung_Referenz
    '
    Me.optOrtszuordnung_Referenz.AccessibleDescription = "Ordnet die Beobachtungen einem festen Ort zu."
    Me.optOrtszuordnung_Referenz.AccessibleName = "Feste Ortszuordnung herstellen"
    Me.optOrtszuordnung_Referenz.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
    Me.optOrtszuordnung_Referenz.Location = New System.Drawing.Point(26, 70)
    Me.optOrtszuordnung_Referenz.Name = "optOrtszuordnung_Referenz"
    Me.optOrtszuordnung_Referenz.Properties.Caption = "&Feste Ortszuordnung herstellen"
    Me.optOrtszuordnung_Referenz.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.optOrtszuordnung_Referenz.Properties.RadioGroupIndex = 1
    Me.optOrtszuordnung_Referenz.Size = New System.Drawing.Size(616, 20)
    Me.optOrtszuordnung_Referenz.StyleController = Me.lcFundort
    Me.optOrtszuordnung_Referenz.TabIndex = 1
    '
    'optOrtszuordnung_Basisort
    '
    Me.optOrtszuordnung_Basisort.AccessibleDescription = "Legt die Ortszuordnung als Basisort an."
    Me.optOrtszuordnung_Basisort.AccessibleName = "Ortszuordnung als Basisort herstellen"
    Me.optOrtszuordnung_Basisort.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
    Me.optOrtszuordnung_Basisort.Location = New System.Drawing.Point(26, 95)
    Me.optOrtszuordnung_Basisort.Name = "optOrtszuordnung_Basisort"
    Me.optOrtszuordnung_Basisort.Properties.Caption = "Ortszuordnung als &Basisort herstellen"
    Me.optOrtszuordnung_Basisort.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
    Me.optOrtszuordnung_Basisort.Properties.RadioGroupIndex = 1
    Me.optOrtszuordnung_Basisort.Size = New System.Drawing.Size(616, 20)
    Me.optOrtszuordnung_Basisort.StyleController = Me.lcFundort
    Me.optOrtszuordnung_Basisort.TabIndex = 2
    '
    'txt_FieldName_Ortsbezeichnung
    '
    Me.txt_FieldName_Ortsbezeichnung.AccessibleDescription = "Feld der Quelldatei mit der Ortsbezeichnung."
    Me.txt_FieldName_Ortsbezeichnung.AccessibleName = "Ortsbezeichnung"
    Me.txt_FieldName_Ortsbezeichnung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Ortsbezeichnung.IsButtonVisible = False
    Me.txt_FieldName_Ortsbezeichnung.Location = New System.Drawing.Point(204, 145)
    Me.txt_FieldName_Ortsbezeichnung.Name = "txt_FieldName_Ortsbezeichnung"
    Me.txt_FieldName_Ortsbezeichnung.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Ortsbezeichnung.TabIndex = 3
    Me.txt_FieldName_Ortsbezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Ortsbezeichnung.Value = ""
    '
    'txt_FieldName_OrtsbezeichnungZusatz
    '
    Me.txt_FieldName_OrtsbezeichnungZusatz.AccessibleDescription = "Feld der Quelldatei mit dem Zusatz zur Ortsbezeichnung."
    Me.txt_FieldName_OrtsbezeichnungZusatz.AccessibleName = "Ortsbezeichnung (Zusatz)"
    Me.txt_FieldName_OrtsbezeichnungZusatz.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_OrtsbezeichnungZusatz.IsButtonVisible = False
    Me.txt_FieldName_OrtsbezeichnungZusatz.Location = New System.Drawing.Point(204, 170)
    Me.txt_FieldName_OrtsbezeichnungZusatz.Name = "txt_FieldName_OrtsbezeichnungZusatz"
    Me.txt_FieldName_OrtsbezeichnungZusatz.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_OrtsbezeichnungZusatz.TabIndex = 4
    Me.txt_FieldName_OrtsbezeichnungZusatz.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_OrtsbezeichnungZusatz.Value = ""
    '
    'txt_FieldName_GUID_Ort
    '
    Me.txt_FieldName_GUID_Ort.AccessibleDescription = "Feld der Quelldatei mit der GUID des Ortes."
    Me.txt_FieldName_GUID_Ort.AccessibleName = "GUID_Ort"
    Me.txt_FieldName_GUID_Ort.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_GUID_Ort.IsButtonVisible = False
    Me.txt_FieldName_GUID_Ort.Location = New System.Drawing.Point(204, 195)
    Me.txt_FieldName_GUID_Ort.Name = "txt_FieldName_GUID_Ort"
    Me.txt_FieldName_GUID_Ort.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_GUID_Ort.TabIndex = 5
    Me.txt_FieldName_GUID_Ort.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_GUID_Ort.Value = ""
    '
    'txt_FieldName_Biotop
    '
    Me.txt_FieldName_Biotop.AccessibleDescription = "Feld der Quelldatei mit dem Biotop."
    Me.txt_FieldName_Biotop.AccessibleName = "Biotop"
    Me.txt_FieldName_Biotop.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Biotop.IsButtonVisible = False
    Me.txt_FieldName_Biotop.Location = New System.Drawing.Point(204, 220)
    Me.txt_FieldName_Biotop.Name = "txt_FieldName_Biotop"
    Me.txt_FieldName_Biotop.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Biotop.TabIndex = 6
    Me.txt_FieldName_Biotop.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Biotop.Value = ""
    '
    'txt_FieldName_Region
    '
    Me.txt_FieldName_Region.AccessibleDescription = "Feld der Quelldatei mit der Region."
    Me.txt_FieldName_Region.AccessibleName = "Region"
    Me.txt_FieldName_Region.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Region.IsButtonVisible = False
    Me.txt_FieldName_Region.Location = New System.Drawing.Point(204, 245)
    Me.txt_FieldName_Region.Name = "txt_FieldName_Region"
    Me.txt_FieldName_Region.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Region.TabIndex = 7
    Me.txt_FieldName_Region.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Region.Value = ""
    '
    'txt_FieldName_Hoehe
    '
    Me.txt_FieldName_Hoehe.AccessibleDescription = "Feld der Quelldatei mit der Höhe."
    Me.txt_FieldName_Hoehe.AccessibleName = "Höhe"
    Me.txt_FieldName_Hoehe.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.txt_FieldName_Hoehe.IsButtonVisible = False
    Me.txt_FieldName_Hoehe.Location = New System.Drawing.Point(204, 270)
    Me.txt_FieldName_Hoehe.Name = "txt_FieldName_Hoehe"
    Me.txt_FieldName_Hoehe.Size = New System.Drawing.Size(438, 21)
    Me.txt_FieldName_Hoehe.TabIndex = 8
    Me.txt_FieldName_Hoehe.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.txt_FieldName_Hoehe.Value = ""
    '
    'rootFundort
    '
    Me.rootFundort.GroupBordersVisible = False
    Me.rootFundort.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOrtszuordnung, Me.grpOrtsinformationen})
    Me.rootFundort.Name = "rootFundort"
    Me.rootFundort.Size = New System.Drawing.Size(666, 353)
    Me.rootFundort.TextVisible = False
    '
    'grpOrtszuordnung
    '
    Me.grpOrtszuordnung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOrtKeine, Me.itemOrtReferenz, Me.itemOrtBasisort})
    Me.grpOrtszuordnung.Location = New System.Drawing.Point(0, 0)
    Me.grpOrtszuordnung.Name = "grpOrtszuordnung"
    Me.grpOrtszuordnung.Size = New System.Drawing.Size(646, 101)
    Me.grpOrtszuordnung.Text = "Erstellen einer Ortszuordnung (über Ortsbezeichnung oder GUID_Ort)"
    '
    'itemOrtKeine
    '
    Me.itemOrtKeine.Control = Me.optOrtszuordnung_Keine
    Me.itemOrtKeine.Location = New System.Drawing.Point(0, 0)
    Me.itemOrtKeine.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemOrtKeine.MinSize = New System.Drawing.Size(54, 25)
    Me.itemOrtKeine.Name = "itemOrtKeine"
    Me.itemOrtKeine.Size = New System.Drawing.Size(622, 25)
    Me.itemOrtKeine.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemOrtKeine.TextVisible = False
    '
    'itemOrtReferenz
    '
    Me.itemOrtReferenz.Control = Me.optOrtszuordnung_Referenz
    Me.itemOrtReferenz.Location = New System.Drawing.Point(0, 25)
    Me.itemOrtReferenz.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemOrtReferenz.MinSize = New System.Drawing.Size(54, 25)
    Me.itemOrtReferenz.Name = "itemOrtReferenz"
    Me.itemOrtReferenz.Size = New System.Drawing.Size(622, 25)
    Me.itemOrtReferenz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemOrtReferenz.TextVisible = False
    '
    'itemOrtBasisort
    '
    Me.itemOrtBasisort.Control = Me.optOrtszuordnung_Basisort
    Me.itemOrtBasisort.Location = New System.Drawing.Point(0, 50)
    Me.itemOrtBasisort.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemOrtBasisort.MinSize = New System.Drawing.Size(54, 25)
    Me.itemOrtBasisort.Name = "itemOrtBasisort"
    Me.itemOrtBasisort.Size = New System.Drawing.Size(622, 25)
    Me.itemOrtBasisort.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemOrtBasisort.TextVisible = False
    '
    'grpOrtsinformationen
    '
    Me.grpOrtsinformationen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFieldOrtsbezeichnung, Me.itemFieldOrtsbezeichnungZusatz, Me.itemFieldGUIDOrt, Me.itemFieldBiotop, Me.itemFieldRegion, Me.itemFieldHoehe, Me.leerFundort})
    Me.grpOrtsinformationen.Location = New System.Drawing.Point(0, 101)
    Me.grpOrtsinformationen.Name = "grpOrtsinformationen"
    Me.grpOrtsinformationen.Size = New System.Drawing.Size(646, 232)
    Me.grpOrtsinformationen.Text = "Definition der Ortsinformationen"
    '
    'itemFieldOrtsbezeichnung
    '
    Me.itemFieldOrtsbezeichnung.Control = Me.txt_FieldName_Ortsbezeichnung
    Me.itemFieldOrtsbezeichnung.Location = New System.Drawing.Point(0, 0)
    Me.itemFieldOrtsbezeichnung.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldOrtsbezeichnung.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldOrtsbezeichnung.Name = "itemFieldOrtsbezeichnung"
    Me.itemFieldOrtsbezeichnung.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldOrtsbezeichnung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldOrtsbezeichnung.Text = "&Ortsbezeichnung"
    '
    'itemFieldOrtsbezeichnungZusatz
    '
    Me.itemFieldOrtsbezeichnungZusatz.Control = Me.txt_FieldName_OrtsbezeichnungZusatz
    Me.itemFieldOrtsbezeichnungZusatz.Location = New System.Drawing.Point(0, 25)
    Me.itemFieldOrtsbezeichnungZusatz.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldOrtsbezeichnungZusatz.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldOrtsbezeichnungZusatz.Name = "itemFieldOrtsbezeichnungZusatz"
    Me.itemFieldOrtsbezeichnungZusatz.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldOrtsbezeichnungZusatz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldOrtsbezeichnungZusatz.Text = "Ortsbezeichnung (&Zusatz)"
    '
    'itemFieldGUIDOrt
    '
    Me.itemFieldGUIDOrt.Control = Me.txt_FieldName_GUID_Ort
    Me.itemFieldGUIDOrt.Location = New System.Drawing.Point(0, 50)
    Me.itemFieldGUIDOrt.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldGUIDOrt.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldGUIDOrt.Name = "itemFieldGUIDOrt"
    Me.itemFieldGUIDOrt.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldGUIDOrt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldGUIDOrt.Text = "&GUID_Ort"
    '
    'itemFieldBiotop
    '
    Me.itemFieldBiotop.Control = Me.txt_FieldName_Biotop
    Me.itemFieldBiotop.Location = New System.Drawing.Point(0, 75)
    Me.itemFieldBiotop.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldBiotop.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldBiotop.Name = "itemFieldBiotop"
    Me.itemFieldBiotop.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldBiotop.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldBiotop.Text = "B&iotop"
    '
    'itemFieldRegion
    '
    Me.itemFieldRegion.Control = Me.txt_FieldName_Region
    Me.itemFieldRegion.Location = New System.Drawing.Point(0, 100)
    Me.itemFieldRegion.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldRegion.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldRegion.Name = "itemFieldRegion"
    Me.itemFieldRegion.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldRegion.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldRegion.Text = "&Region"
    '
    'itemFieldHoehe
    '
    Me.itemFieldHoehe.Control = Me.txt_FieldName_Hoehe
    Me.itemFieldHoehe.Location = New System.Drawing.Point(0, 125)
    Me.itemFieldHoehe.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemFieldHoehe.MinSize = New System.Drawing.Size(54, 25)
    Me.itemFieldHoehe.Name = "itemFieldHoehe"
    Me.itemFieldHoehe.Size = New System.Drawing.Size(622, 25)
    Me.itemFieldHoehe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemFieldHoehe.Text = "&Höhe"
    '
    'leerFundort
    '
    Me.leerFundort.AllowHotTrack = False
    Me.leerFundort.Location = New System.Drawing.Point(0, 141)
    Me.leerFundort.Name = "leerFundort"
    Me.leerFundort.Size = New System.Drawing.Size(622, 56)
    '
    'Page_FieldMapping
    '
    Me.Page_FieldMapping.Controls.Add(Me.lcFieldMapping)
    Me.Page_FieldMapping.DescriptionText = "Legen Sie die Zuordnung für die enthaltenen Datenfelder fest."
    Me.Page_FieldMapping.Name = "Page_FieldMapping"
    Me.Page_FieldMapping.Size = New System.Drawing.Size(666, 353)
    Me.Page_FieldMapping.Text = "Feldzuordnung"
    '
    'lcFieldMapping
    '
    Me.lcFieldMapping.Controls.Add(Me.DataGrid_FieldMapping)
    Me.lcFieldMapping.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcFieldMapping.Location = New System.Drawing.Point(0, 0)
    Me.lcFieldMapping.Name = "lcFieldMapping"
    Me.lcFieldMapping.Root = Me.rootFieldMapping
    Me.lcFieldMapping.Size = New System.Drawing.Size(666, 353)
    Me.lcFieldMapping.TabIndex = 0
    Me.lcFieldMapping.Text = "lcFieldMapping"
    '
    'DataGrid_FieldMapping
    '
    Me.DataGrid_FieldMapping.AccessibleDescription = "Zuordnung der Felder aus der Quelldatei zu den Feldern in MultiBaseCS."
    Me.DataGrid_FieldMapping.AccessibleName = "Feldzuordnung"
    Me.DataGrid_FieldMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
    Me.DataGrid_FieldMapping.Location = New System.Drawing.Point(26, 38)
    Me.DataGrid_FieldMapping.Name = "DataGrid_FieldMapping"
    Me.DataGrid_FieldMapping.Size = New System.Drawing.Size(616, 293)
    Me.DataGrid_FieldMapping.TabIndex = 0
    '
    'rootFieldMapping
    '
    Me.rootFieldMapping.GroupBordersVisible = False
    Me.rootFieldMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_FieldMapping})
    Me.rootFieldMapping.Name = "rootFieldMapping"
    Me.rootFieldMapping.Size = New System.Drawing.Size(666, 353)
    Me.rootFieldMapping.TextVisible = False
    '
    'grp_FieldMapping
    '
    Me.grp_FieldMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFieldMapping})
    Me.grp_FieldMapping.Location = New System.Drawing.Point(0, 0)
    Me.grp_FieldMapping.Name = "grp_FieldMapping"
    Me.grp_FieldMapping.Size = New System.Drawing.Size(646, 333)
    Me.grp_FieldMapping.Text = "Feldzuordnung definieren"
    '
    'itemFieldMapping
    '
    Me.itemFieldMapping.Control = Me.DataGrid_FieldMapping
    Me.itemFieldMapping.Location = New System.Drawing.Point(0, 0)
    Me.itemFieldMapping.Name = "itemFieldMapping"
    Me.itemFieldMapping.Size = New System.Drawing.Size(622, 308)
    Me.itemFieldMapping.TextVisible = False
    '
    'Page_ReferenceMapping
    '
    Me.Page_ReferenceMapping.Controls.Add(Me.lcReferenceMapping)
    Me.Page_ReferenceMapping.DescriptionText = "Legen Sie die Zuordnung für die enthaltenen Feldwerte fest."
    Me.Page_ReferenceMapping.Name = "Page_ReferenceMapping"
    Me.Page_ReferenceMapping.Size = New System.Drawing.Size(666, 353)
    Me.Page_ReferenceMapping.Text = "Wertzuordnung"
    '
    'lcReferenceMapping
    '
    Me.lcReferenceMapping.Controls.Add(Me.cboValueMapping)
    Me.lcReferenceMapping.Controls.Add(Me.DataGrid_ValueMapping)
    Me.lcReferenceMapping.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcReferenceMapping.Location = New System.Drawing.Point(0, 0)
    Me.lcReferenceMapping.Name = "lcReferenceMapping"
    Me.lcReferenceMapping.Root = Me.rootReferenceMapping
    Me.lcReferenceMapping.Size = New System.Drawing.Size(666, 353)
    Me.lcReferenceMapping.TabIndex = 0
    Me.lcReferenceMapping.Text = "lcReferenceMapping"
    '
    'cboValueMapping
    '
    Me.cboValueMapping.AccessibleDescription = "Zielfeld, dessen Werte zugeordnet werden."
    Me.cboValueMapping.AccessibleName = "Zielfeld"
    Me.cboValueMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
    Me.cboValueMapping.IsButtonVisible = False
    Me.cboValueMapping.Location = New System.Drawing.Point(139, 38)
    Me.cboValueMapping.Name = "cboValueMapping"
    Me.cboValueMapping.Size = New System.Drawing.Size(503, 21)
    Me.cboValueMapping.TabIndex = 0
    Me.cboValueMapping.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
    Me.cboValueMapping.Value = ""
    '
    'DataGrid_ValueMapping
    '
    Me.DataGrid_ValueMapping.AccessibleDescription = "Zuordnung der Werte aus der Quelldatei zu den Werten in MultiBaseCS."
    Me.DataGrid_ValueMapping.AccessibleName = "Wertzuordnung"
    Me.DataGrid_ValueMapping.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
    Me.DataGrid_ValueMapping.Location = New System.Drawing.Point(26, 63)
    Me.DataGrid_ValueMapping.Name = "DataGrid_ValueMapping"
    Me.DataGrid_ValueMapping.Size = New System.Drawing.Size(616, 268)
    Me.DataGrid_ValueMapping.TabIndex = 1
    '
    'rootReferenceMapping
    '
    Me.rootReferenceMapping.GroupBordersVisible = False
    Me.rootReferenceMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_ReferenceMapping})
    Me.rootReferenceMapping.Name = "rootReferenceMapping"
    Me.rootReferenceMapping.Size = New System.Drawing.Size(666, 353)
    Me.rootReferenceMapping.TextVisible = False
    '
    'grp_ReferenceMapping
    '
    Me.grp_ReferenceMapping.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions1, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Artzuordnung festlegen", -1, True, Nothing, True, False, True, Me.cKnopfSetArtMapping, -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions2, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Wertezuordnungen aus einer XML-Datei importieren", -1, True, Nothing, True, False, True, Me.cKnopfImportMapping, -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions3, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Wertezuordnungen in eine XML-Datei exportieren", -1, True, Nothing, True, False, True, Me.cKnopfExportMapping, -1), New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("", True, ButtonImageOptions4, DevExpress.XtraBars.Docking2010.ButtonStyle.PushButton, "Wertzuordnungen exportieren", -1, True, Nothing, True, False, True, Me.cKnopfExportMappingItems, -1)})
    Me.grp_ReferenceMapping.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
    Me.grp_ReferenceMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemValueMapping, Me.itemValueMappingGrid})
    Me.grp_ReferenceMapping.Location = New System.Drawing.Point(0, 0)
    Me.grp_ReferenceMapping.Name = "grp_ReferenceMapping"
    Me.grp_ReferenceMapping.Size = New System.Drawing.Size(646, 333)
    Me.grp_ReferenceMapping.Text = "Wertzuordnung definieren"
    '
    'itemValueMapping
    '
    Me.itemValueMapping.Control = Me.cboValueMapping
    Me.itemValueMapping.Location = New System.Drawing.Point(0, 0)
    Me.itemValueMapping.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemValueMapping.MinSize = New System.Drawing.Size(54, 25)
    Me.itemValueMapping.Name = "itemValueMapping"
    Me.itemValueMapping.Size = New System.Drawing.Size(622, 25)
    Me.itemValueMapping.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemValueMapping.Text = "&Zielfeld"
    '
    'itemValueMappingGrid
    '
    Me.itemValueMappingGrid.Control = Me.DataGrid_ValueMapping
    Me.itemValueMappingGrid.Location = New System.Drawing.Point(0, 25)
    Me.itemValueMappingGrid.Name = "itemValueMappingGrid"
    Me.itemValueMappingGrid.Size = New System.Drawing.Size(622, 283)
    Me.itemValueMappingGrid.TextVisible = False
    '
    'Page_Properties
    '
    Me.Page_Properties.Controls.Add(Me.lcProperties)
    Me.Page_Properties.DescriptionText = "Legen Sie weitere Importoptionen fest."
    Me.Page_Properties.Name = "Page_Properties"
    Me.Page_Properties.Size = New System.Drawing.Size(666, 353)
    Me.Page_Properties.Text = "Weitere Optionen"
    '
    'lcProperties
    '
    Me.lcProperties.Controls.Add(Me.chkEscapeOptimizeBeobachterNames)
    Me.lcProperties.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcProperties.Location = New System.Drawing.Point(0, 0)
    Me.lcProperties.Name = "lcProperties"
    Me.lcProperties.Root = Me.rootProperties
    Me.lcProperties.Size = New System.Drawing.Size(666, 353)
    Me.lcProperties.TabIndex = 0
    Me.lcProperties.Text = "lcProperties"
    '
    'chkEscapeOptimizeBeobachterNames
    '
    Me.chkEscapeOptimizeBeobachterNames.AccessibleDescription = "Übernimmt die Beobachternamen unverändert aus der Quelldatei."
    Me.chkEscapeOptimizeBeobachterNames.AccessibleName = "Beobachternamen nicht optimieren"
    Me.chkEscapeOptimizeBeobachterNames.Location = New System.Drawing.Point(26, 38)
    Me.chkEscapeOptimizeBeobachterNames.Name = "chkEscapeOptimizeBeobachterNames"
    Me.chkEscapeOptimizeBeobachterNames.Properties.Caption = "&Beobachternamen nicht optimieren"
    Me.chkEscapeOptimizeBeobachterNames.Size = New System.Drawing.Size(616, 20)
    Me.chkEscapeOptimizeBeobachterNames.StyleController = Me.lcProperties
    Me.chkEscapeOptimizeBeobachterNames.TabIndex = 0
    '
    'rootProperties
    '
    Me.rootProperties.GroupBordersVisible = False
    Me.rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpImportoptionen})
    Me.rootProperties.Name = "rootProperties"
    Me.rootProperties.Size = New System.Drawing.Size(666, 353)
    Me.rootProperties.TextVisible = False
    '
    'grpImportoptionen
    '
    Me.grpImportoptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEscapeOptimize, Me.leerProperties})
    Me.grpImportoptionen.Location = New System.Drawing.Point(0, 0)
    Me.grpImportoptionen.Name = "grpImportoptionen"
    Me.grpImportoptionen.Size = New System.Drawing.Size(646, 333)
    Me.grpImportoptionen.Text = "Importoptionen"
    '
    'itemEscapeOptimize
    '
    Me.itemEscapeOptimize.Control = Me.chkEscapeOptimizeBeobachterNames
    Me.itemEscapeOptimize.Location = New System.Drawing.Point(0, 0)
    Me.itemEscapeOptimize.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemEscapeOptimize.MinSize = New System.Drawing.Size(54, 25)
    Me.itemEscapeOptimize.Name = "itemEscapeOptimize"
    Me.itemEscapeOptimize.Size = New System.Drawing.Size(622, 25)
    Me.itemEscapeOptimize.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemEscapeOptimize.TextVisible = False
    '
    'leerProperties
    '
    Me.leerProperties.AllowHotTrack = False
    Me.leerProperties.Location = New System.Drawing.Point(0, 25)
    Me.leerProperties.Name = "leerProperties"
    Me.leerProperties.Size = New System.Drawing.Size(622, 283)
    '
    'frmAssiImportFileBeobachtungen
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(700, 520)
    Me.Controls.Add(Me.WizardControl)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAssiImportFileBeobachtungen"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Universal Import"
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.WizardControl.ResumeLayout(False)
    Me.Page_File.ResumeLayout(False)
    CType(Me.lcFile, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcFile.ResumeLayout(False)
    CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboDataTable, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootFile, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grp_File, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemDataTable, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.leerFile, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_Fundpunkt.ResumeLayout(False)
    CType(Me.lcFundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcFundpunkt.ResumeLayout(False)
    CType(Me.txt_Standard_EPSG, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_Standard_Toleranz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_X, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Y, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_EPSG, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Toleranz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_MTB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_MTBQ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Rasterwert, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootFundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpStandardwerte, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemStandardEPSG, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemStandardToleranz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grp_Fundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldX, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldY, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldEPSG, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldToleranz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldMTB, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldMTBQ, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldRasterwert, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.leerFundpunkt, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_Fundort.ResumeLayout(False)
    CType(Me.lcFundort, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcFundort.ResumeLayout(False)
    CType(Me.optOrtszuordnung_Keine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.optOrtszuordnung_Referenz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.optOrtszuordnung_Basisort.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Ortsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_OrtsbezeichnungZusatz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_GUID_Ort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Biotop, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Region, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txt_FieldName_Hoehe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootFundort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpOrtszuordnung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemOrtKeine, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemOrtReferenz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemOrtBasisort, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpOrtsinformationen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldOrtsbezeichnung, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldOrtsbezeichnungZusatz, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldGUIDOrt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldBiotop, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldRegion, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldHoehe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.leerFundort, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_FieldMapping.ResumeLayout(False)
    CType(Me.lcFieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcFieldMapping.ResumeLayout(False)
    CType(Me.DataGrid_FieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootFieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grp_FieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFieldMapping, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_ReferenceMapping.ResumeLayout(False)
    CType(Me.lcReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcReferenceMapping.ResumeLayout(False)
    CType(Me.cboValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.DataGrid_ValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grp_ReferenceMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemValueMapping, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemValueMappingGrid, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_Properties.ResumeLayout(False)
    CType(Me.lcProperties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcProperties.ResumeLayout(False)
    CType(Me.chkEscapeOptimizeBeobachterNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootProperties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpImportoptionen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemEscapeOptimize, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.leerProperties, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region ' Windows Form Designer generated code

End Class

End Namespace
