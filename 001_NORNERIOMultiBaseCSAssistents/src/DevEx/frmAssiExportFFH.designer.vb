Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportFFH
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
    Me.Page_Auswahl = New DevExpress.XtraWizard.WizardPage()
    Me.lcAuswahl = New DevExpress.XtraLayout.LayoutControl()
    Me.cboJahr = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
    Me.cboBioGeoRegion = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.txtArt = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
    Me.txtLRT = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
    Me.txtPersonenkennzeichen = New NORNERIO.Standard.Controls.DevEx.EingabeText()
    Me.cboBundesmonitoring = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.cboOnlyUsedUGs = New NORNERIO.Standard.Controls.DevEx.Eingabe()
    Me.rootAuswahl = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpAuswahl = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemBioGeoRegion = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemArt = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemLRT = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemPersonenkennzeichen = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemBundesmonitoring = New DevExpress.XtraLayout.LayoutControlItem()
    Me.itemOnlyUsedUGs = New DevExpress.XtraLayout.LayoutControlItem()
    Me.leerAuswahl = New DevExpress.XtraLayout.EmptySpaceItem()
    Me.Page_Untersuchungsgebiete = New DevExpress.XtraWizard.WizardPage()
    Me.lcUGs = New DevExpress.XtraLayout.LayoutControl()
    Me.lstUGs = New DevExpress.XtraEditors.CheckedListBoxControl()
    Me.rootUGs = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpUGs = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemUGs = New DevExpress.XtraLayout.LayoutControlItem()
    Me.Page_FileName = New DevExpress.XtraWizard.WizardPage()
    Me.lcFileName = New DevExpress.XtraLayout.LayoutControl()
    Me.txtFileName = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
    Me.rootFileName = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.grpFileName = New DevExpress.XtraLayout.LayoutControlGroup()
    Me.itemFileName = New DevExpress.XtraLayout.LayoutControlItem()
    Me.leerFileName = New DevExpress.XtraLayout.EmptySpaceItem()
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.WizardControl.SuspendLayout()
    Me.Page_Auswahl.SuspendLayout()
    CType(Me.lcAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcAuswahl.SuspendLayout()
    CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboBioGeoRegion, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtArt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtPersonenkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cboOnlyUsedUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemBioGeoRegion, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemArt, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemPersonenkennzeichen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemOnlyUsedUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.leerAuswahl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_Untersuchungsgebiete.SuspendLayout()
    CType(Me.lcUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcUGs.SuspendLayout()
    CType(Me.lstUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemUGs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Page_FileName.SuspendLayout()
    CType(Me.lcFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.lcFileName.SuspendLayout()
    CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.rootFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grpFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.leerFileName, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'WizardControl
    '
    Me.WizardControl.AccessibleDescription = "Assistent für den Export der Bewertungsdaten des FFH-Monitorings."
    Me.WizardControl.AccessibleName = "Assistent"
    Me.WizardControl.Controls.Add(Me.Page_Auswahl)
    Me.WizardControl.Controls.Add(Me.Page_Untersuchungsgebiete)
    Me.WizardControl.Controls.Add(Me.Page_FileName)
    Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.WizardControl.Location = New System.Drawing.Point(0, 0)
    Me.WizardControl.Name = "WizardControl"
    Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Auswahl, Me.Page_Untersuchungsgebiete, Me.Page_FileName})
    Me.WizardControl.Size = New System.Drawing.Size(700, 520)
    Me.WizardControl.TabIndex = 0
    '
    'Page_Auswahl
    '
    Me.Page_Auswahl.Controls.Add(Me.lcAuswahl)
    Me.Page_Auswahl.DescriptionText = "Wählen Sie die zu exportierenden Datenbestände aus."
    Me.Page_Auswahl.Name = "Page_Auswahl"
    Me.Page_Auswahl.Size = New System.Drawing.Size(666, 353)
    Me.Page_Auswahl.Text = "Exportumfang festlegen"
    '
    'lcAuswahl
    '
    Me.lcAuswahl.Controls.Add(Me.cboJahr)
    Me.lcAuswahl.Controls.Add(Me.cboBundesland)
    Me.lcAuswahl.Controls.Add(Me.cboBioGeoRegion)
    Me.lcAuswahl.Controls.Add(Me.txtArt)
    Me.lcAuswahl.Controls.Add(Me.txtLRT)
    Me.lcAuswahl.Controls.Add(Me.txtPersonenkennzeichen)
    Me.lcAuswahl.Controls.Add(Me.cboBundesmonitoring)
    Me.lcAuswahl.Controls.Add(Me.cboOnlyUsedUGs)
    Me.lcAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcAuswahl.Location = New System.Drawing.Point(0, 0)
    Me.lcAuswahl.Name = "lcAuswahl"
    Me.lcAuswahl.Root = Me.rootAuswahl
    Me.lcAuswahl.Size = New System.Drawing.Size(666, 353)
    Me.lcAuswahl.TabIndex = 0
    Me.lcAuswahl.Text = "lcAuswahl"
    '
    'cboJahr
    '
    Me.cboJahr.AccessibleDescription = "Berichtszeitraum, für den die Bewertungen ausgegeben werden."
    Me.cboJahr.AccessibleName = "Berichtszeitraum"
    Me.cboJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.cboJahr.AllowedChars = ""
    Me.cboJahr.Location = New System.Drawing.Point(216, 38)
    Me.cboJahr.Name = "cboJahr"
    Me.cboJahr.SelectOnFocus = True
    Me.cboJahr.Size = New System.Drawing.Size(426, 21)
    Me.cboJahr.TabIndex = 0
    Me.cboJahr.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
    '
    'cboBundesland
    '
    Me.cboBundesland.AccessibleDescription = "Bundesland, für das die Bewertungen ausgegeben werden."
    Me.cboBundesland.AccessibleName = "Bundesland"
    Me.cboBundesland.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.cboBundesland.IsLabelVisible = False
    Me.cboBundesland.Location = New System.Drawing.Point(216, 63)
    Me.cboBundesland.Name = "cboBundesland"
    Me.cboBundesland.Size = New System.Drawing.Size(426, 21)
    Me.cboBundesland.TabIndex = 1
    '
    'cboBioGeoRegion
    '
    Me.cboBioGeoRegion.AccessibleDescription = "Biogeographische Region, für die die Bewertungen ausgegeben werden."
    Me.cboBioGeoRegion.AccessibleName = "Biogeographische Region"
    Me.cboBioGeoRegion.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.cboBioGeoRegion.AllowedChars = ""
    Me.cboBioGeoRegion.Location = New System.Drawing.Point(216, 88)
    Me.cboBioGeoRegion.Name = "cboBioGeoRegion"
    Me.cboBioGeoRegion.SelectOnFocus = True
    Me.cboBioGeoRegion.Size = New System.Drawing.Size(426, 21)
    Me.cboBioGeoRegion.TabIndex = 2
    Me.cboBioGeoRegion.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
    '
    'txtArt
    '
    Me.txtArt.AccessibleDescription = "Art, für die die Bewertungen ausgegeben werden."
    Me.txtArt.AccessibleName = "Art"
    Me.txtArt.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtArt.Location = New System.Drawing.Point(216, 113)
    Me.txtArt.Name = "txtArt"
    Me.txtArt.SelectOnFocus = True
    Me.txtArt.Size = New System.Drawing.Size(426, 21)
    Me.txtArt.TabIndex = 3
    Me.txtArt.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combo
    '
    'txtLRT
    '
    Me.txtLRT.AccessibleDescription = "Lebensraumtyp, für den die Bewertungen ausgegeben werden."
    Me.txtLRT.AccessibleName = "LRT"
    Me.txtLRT.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.txtLRT.Location = New System.Drawing.Point(216, 138)
    Me.txtLRT.Name = "txtLRT"
    Me.txtLRT.SelectOnFocus = True
    Me.txtLRT.Size = New System.Drawing.Size(426, 21)
    Me.txtLRT.TabIndex = 4
    Me.txtLRT.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Combo
    '
    'txtPersonenkennzeichen
    '
    Me.txtPersonenkennzeichen.AccessibleDescription = "Kürzel der Person, die den Export vornimmt."
    Me.txtPersonenkennzeichen.AccessibleName = "Personenkennzeichen"
    Me.txtPersonenkennzeichen.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtPersonenkennzeichen.AllowedChars = ""
    Me.txtPersonenkennzeichen.Location = New System.Drawing.Point(216, 163)
    Me.txtPersonenkennzeichen.MaxLength = 0
    Me.txtPersonenkennzeichen.Name = "txtPersonenkennzeichen"
    Me.txtPersonenkennzeichen.SelectOnFocus = True
    Me.txtPersonenkennzeichen.Size = New System.Drawing.Size(426, 21)
    Me.txtPersonenkennzeichen.TabIndex = 5
    Me.txtPersonenkennzeichen.Value = ""
    '
    'cboBundesmonitoring
    '
    Me.cboBundesmonitoring.AccessibleDescription = "Beschränkt die Auswahl auf Untersuchungsgebiete des Bundesmonitorings."
    Me.cboBundesmonitoring.AccessibleName = "Nur Bundesmonitoring verwenden"
    Me.cboBundesmonitoring.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.cboBundesmonitoring.Location = New System.Drawing.Point(26, 188)
    Me.cboBundesmonitoring.Name = "cboBundesmonitoring"
    Me.cboBundesmonitoring.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
    Me.cboBundesmonitoring.Size = New System.Drawing.Size(616, 21)
    Me.cboBundesmonitoring.TabIndex = 6
    '
    'cboOnlyUsedUGs
    '
    Me.cboOnlyUsedUGs.AccessibleDescription = "Beschränkt die Auswahl auf Untersuchungsgebiete mit Bewertungen oder erloschene."
    Me.cboOnlyUsedUGs.AccessibleName = "Nur Untersuchungsgebiete mit Bewertungen verwenden"
    Me.cboOnlyUsedUGs.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
    Me.cboOnlyUsedUGs.Location = New System.Drawing.Point(26, 213)
    Me.cboOnlyUsedUGs.Name = "cboOnlyUsedUGs"
    Me.cboOnlyUsedUGs.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
    Me.cboOnlyUsedUGs.Size = New System.Drawing.Size(616, 21)
    Me.cboOnlyUsedUGs.TabIndex = 7
    '
    'rootAuswahl
    '
    Me.rootAuswahl.GroupBordersVisible = False
    Me.rootAuswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAuswahl})
    Me.rootAuswahl.Name = "rootAuswahl"
    Me.rootAuswahl.Size = New System.Drawing.Size(666, 353)
    Me.rootAuswahl.TextVisible = False
    '
    'grpAuswahl
    '
    Me.grpAuswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJahr, Me.itemBundesland, Me.itemBioGeoRegion, Me.itemArt, Me.itemLRT, Me.itemPersonenkennzeichen, Me.itemBundesmonitoring, Me.itemOnlyUsedUGs, Me.leerAuswahl})
    Me.grpAuswahl.Location = New System.Drawing.Point(0, 0)
    Me.grpAuswahl.Name = "grpAuswahl"
    Me.grpAuswahl.Size = New System.Drawing.Size(646, 333)
    Me.grpAuswahl.Text = "Exportumfang"
    '
    'itemJahr
    '
    Me.itemJahr.Control = Me.cboJahr
    Me.itemJahr.Location = New System.Drawing.Point(0, 0)
    Me.itemJahr.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemJahr.MinSize = New System.Drawing.Size(54, 25)
    Me.itemJahr.Name = "itemJahr"
    Me.itemJahr.Size = New System.Drawing.Size(622, 25)
    Me.itemJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemJahr.Text = "Berichts&zeitraum"
    '
    'itemBundesland
    '
    Me.itemBundesland.Control = Me.cboBundesland
    Me.itemBundesland.Location = New System.Drawing.Point(0, 25)
    Me.itemBundesland.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemBundesland.MinSize = New System.Drawing.Size(54, 25)
    Me.itemBundesland.Name = "itemBundesland"
    Me.itemBundesland.Size = New System.Drawing.Size(622, 25)
    Me.itemBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemBundesland.Text = "B&undesland"
    '
    'itemBioGeoRegion
    '
    Me.itemBioGeoRegion.Control = Me.cboBioGeoRegion
    Me.itemBioGeoRegion.Location = New System.Drawing.Point(0, 50)
    Me.itemBioGeoRegion.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemBioGeoRegion.MinSize = New System.Drawing.Size(54, 25)
    Me.itemBioGeoRegion.Name = "itemBioGeoRegion"
    Me.itemBioGeoRegion.Size = New System.Drawing.Size(622, 25)
    Me.itemBioGeoRegion.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemBioGeoRegion.Text = "Biogeographische &Region"
    '
    'itemArt
    '
    Me.itemArt.Control = Me.txtArt
    Me.itemArt.Location = New System.Drawing.Point(0, 75)
    Me.itemArt.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemArt.MinSize = New System.Drawing.Size(54, 25)
    Me.itemArt.Name = "itemArt"
    Me.itemArt.Size = New System.Drawing.Size(622, 25)
    Me.itemArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemArt.Text = "&Art"
    '
    'itemLRT
    '
    Me.itemLRT.Control = Me.txtLRT
    Me.itemLRT.Location = New System.Drawing.Point(0, 100)
    Me.itemLRT.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemLRT.MinSize = New System.Drawing.Size(54, 25)
    Me.itemLRT.Name = "itemLRT"
    Me.itemLRT.Size = New System.Drawing.Size(622, 25)
    Me.itemLRT.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemLRT.Text = "&LRT"
    '
    'itemPersonenkennzeichen
    '
    Me.itemPersonenkennzeichen.Control = Me.txtPersonenkennzeichen
    Me.itemPersonenkennzeichen.Location = New System.Drawing.Point(0, 125)
    Me.itemPersonenkennzeichen.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemPersonenkennzeichen.MinSize = New System.Drawing.Size(54, 25)
    Me.itemPersonenkennzeichen.Name = "itemPersonenkennzeichen"
    Me.itemPersonenkennzeichen.Size = New System.Drawing.Size(622, 25)
    Me.itemPersonenkennzeichen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemPersonenkennzeichen.Text = "&Personenkennzeichen (Kürzel)"
    '
    'itemBundesmonitoring
    '
    Me.itemBundesmonitoring.Control = Me.cboBundesmonitoring
    Me.itemBundesmonitoring.Location = New System.Drawing.Point(0, 150)
    Me.itemBundesmonitoring.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemBundesmonitoring.MinSize = New System.Drawing.Size(136, 25)
    Me.itemBundesmonitoring.Name = "itemBundesmonitoring"
    Me.itemBundesmonitoring.Size = New System.Drawing.Size(622, 25)
    Me.itemBundesmonitoring.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemBundesmonitoring.OptionsToolTip.ToolTip = "Nur als Bundesmonitoring gekennzeichnete Untersuchungsgebiete verwenden"
    Me.itemBundesmonitoring.Text = "Nur &Bundesmonitoring"
    '
    'itemOnlyUsedUGs
    '
    Me.itemOnlyUsedUGs.Control = Me.cboOnlyUsedUGs
    Me.itemOnlyUsedUGs.Location = New System.Drawing.Point(0, 175)
    Me.itemOnlyUsedUGs.MaxSize = New System.Drawing.Size(0, 25)
    Me.itemOnlyUsedUGs.MinSize = New System.Drawing.Size(136, 25)
    Me.itemOnlyUsedUGs.Name = "itemOnlyUsedUGs"
    Me.itemOnlyUsedUGs.Size = New System.Drawing.Size(622, 25)
    Me.itemOnlyUsedUGs.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
    Me.itemOnlyUsedUGs.OptionsToolTip.ToolTip = "Nur Untersuchungsgebiete mit Bewertungen oder erloschene verwenden"
    Me.itemOnlyUsedUGs.Text = "Nur mit Be&wertungen"
    '
    'leerAuswahl
    '
    Me.leerAuswahl.AllowHotTrack = False
    Me.leerAuswahl.Location = New System.Drawing.Point(0, 200)
    Me.leerAuswahl.Name = "leerAuswahl"
    Me.leerAuswahl.Size = New System.Drawing.Size(622, 108)
    '
    'Page_Untersuchungsgebiete
    '
    Me.Page_Untersuchungsgebiete.Controls.Add(Me.lcUGs)
    Me.Page_Untersuchungsgebiete.DescriptionText = "Wählen Sie die Untersuchungsgebiete für den Export aus."
    Me.Page_Untersuchungsgebiete.Name = "Page_Untersuchungsgebiete"
    Me.Page_Untersuchungsgebiete.Size = New System.Drawing.Size(666, 353)
    Me.Page_Untersuchungsgebiete.Text = "Untersuchungsgebiete auswählen"
    '
    'lcUGs
    '
    Me.lcUGs.Controls.Add(Me.lstUGs)
    Me.lcUGs.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcUGs.Location = New System.Drawing.Point(0, 0)
    Me.lcUGs.Name = "lcUGs"
    Me.lcUGs.Root = Me.rootUGs
    Me.lcUGs.Size = New System.Drawing.Size(666, 353)
    Me.lcUGs.TabIndex = 0
    Me.lcUGs.Text = "lcUGs"
    '
    'lstUGs
    '
    Me.lstUGs.AccessibleDescription = "Untersuchungsgebiete, deren Bewertungen ausgegeben werden."
    Me.lstUGs.AccessibleName = "Untersuchungsgebiete"
    Me.lstUGs.Location = New System.Drawing.Point(26, 38)
    Me.lstUGs.Name = "lstUGs"
    Me.lstUGs.Size = New System.Drawing.Size(616, 287)
    Me.lstUGs.StyleController = Me.lcUGs
    Me.lstUGs.TabIndex = 0
    '
    'rootUGs
    '
    Me.rootUGs.GroupBordersVisible = False
    Me.rootUGs.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpUGs})
    Me.rootUGs.Name = "rootUGs"
    Me.rootUGs.Size = New System.Drawing.Size(666, 353)
    Me.rootUGs.TextVisible = False
    '
    'grpUGs
    '
    Me.grpUGs.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUGs})
    Me.grpUGs.Location = New System.Drawing.Point(0, 0)
    Me.grpUGs.Name = "grpUGs"
    Me.grpUGs.Size = New System.Drawing.Size(646, 333)
    Me.grpUGs.Text = "Untersuchungsgebiete"
    '
    'itemUGs
    '
    Me.itemUGs.Control = Me.lstUGs
    Me.itemUGs.Location = New System.Drawing.Point(0, 0)
    Me.itemUGs.Name = "itemUGs"
    Me.itemUGs.Size = New System.Drawing.Size(622, 308)
    Me.itemUGs.TextVisible = False
    '
    'Page_FileName
    '
    Me.Page_FileName.Controls.Add(Me.lcFileName)
    Me.Page_FileName.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
    Me.Page_FileName.Name = "Page_FileName"
    Me.Page_FileName.Size = New System.Drawing.Size(666, 353)
    Me.Page_FileName.Text = "Ausgabedatei festlegen"
    '
    'lcFileName
    '
    Me.lcFileName.Controls.Add(Me.txtFileName)
    Me.lcFileName.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lcFileName.Location = New System.Drawing.Point(0, 0)
    Me.lcFileName.Name = "lcFileName"
    Me.lcFileName.Root = Me.rootFileName
    Me.lcFileName.Size = New System.Drawing.Size(666, 353)
    Me.lcFileName.TabIndex = 0
    Me.lcFileName.Text = "lcFileName"
    '
    'txtFileName
    '
    Me.txtFileName.AccessibleDescription = "Datei, in die die Bewertungsdaten geschrieben werden."
    Me.txtFileName.AccessibleName = "Ausgabedatei"
    Me.txtFileName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
    Me.txtFileName.AllowedChars = ""
    Me.txtFileName.Location = New System.Drawing.Point(216, 38)
    Me.txtFileName.MaxLength = 0
    Me.txtFileName.Name = "txtFileName"
    Me.txtFileName.SelectOnFocus = True
    Me.txtFileName.Size = New System.Drawing.Size(426, 21)
    Me.txtFileName.TabIndex = 0
    Me.txtFileName.Value = ""
    '
    'rootFileName
    '
    Me.rootFileName.GroupBordersVisible = False
    Me.rootFileName.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFileName})
    Me.rootFileName.Name = "rootFileName"
    Me.rootFileName.Size = New System.Drawing.Size(666, 353)
    Me.rootFileName.TextVisible = False
    '
    'grpFileName
    '
    Me.grpFileName.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFileName, Me.leerFileName})
    Me.grpFileName.Location = New System.Drawing.Point(0, 0)
    Me.grpFileName.Name = "grpFileName"
    Me.grpFileName.Size = New System.Drawing.Size(646, 333)
    Me.grpFileName.Text = "Ausgabedatei"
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
    Me.itemFileName.Text = "&Ausgabedatei"
    '
    'leerFileName
    '
    Me.leerFileName.AllowHotTrack = False
    Me.leerFileName.Location = New System.Drawing.Point(0, 25)
    Me.leerFileName.Name = "leerFileName"
    Me.leerFileName.Size = New System.Drawing.Size(622, 283)
    '
    'frmAssiExportFFH
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(700, 520)
    Me.Controls.Add(Me.WizardControl)
    Me.IconOptions.ShowIcon = False
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAssiExportFFH"
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "FFH-Monitoring exportieren (Arten)"
    CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.WizardControl.ResumeLayout(False)
    Me.Page_Auswahl.ResumeLayout(False)
    CType(Me.lcAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcAuswahl.ResumeLayout(False)
    CType(Me.cboJahr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboBundesland, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboBioGeoRegion, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtArt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtLRT, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtPersonenkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cboOnlyUsedUGs, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemBioGeoRegion, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemArt, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemLRT, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemPersonenkennzeichen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemBundesmonitoring, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemOnlyUsedUGs, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.leerAuswahl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_Untersuchungsgebiete.ResumeLayout(False)
    CType(Me.lcUGs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcUGs.ResumeLayout(False)
    CType(Me.lstUGs, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootUGs, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpUGs, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemUGs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Page_FileName.ResumeLayout(False)
    CType(Me.lcFileName, System.ComponentModel.ISupportInitialize).EndInit()
    Me.lcFileName.ResumeLayout(False)
    CType(Me.txtFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.rootFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grpFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.itemFileName, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.leerFileName, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
  Friend WithEvents Page_Auswahl As DevExpress.XtraWizard.WizardPage
  Friend WithEvents lcAuswahl As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents cboJahr As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
  Friend WithEvents cboBioGeoRegion As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents txtArt As NORNERIO.Standard.Controls.DevEx.FilterTextBox
  Friend WithEvents txtLRT As NORNERIO.Standard.Controls.DevEx.FilterTextBox
  Friend WithEvents txtPersonenkennzeichen As NORNERIO.Standard.Controls.DevEx.EingabeText
  Friend WithEvents cboBundesmonitoring As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents cboOnlyUsedUGs As NORNERIO.Standard.Controls.DevEx.Eingabe
  Friend WithEvents rootAuswahl As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents grpAuswahl As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemBioGeoRegion As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemLRT As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemPersonenkennzeichen As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemBundesmonitoring As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents itemOnlyUsedUGs As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents leerAuswahl As DevExpress.XtraLayout.EmptySpaceItem
  Friend WithEvents Page_Untersuchungsgebiete As DevExpress.XtraWizard.WizardPage
  Friend WithEvents lcUGs As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents lstUGs As DevExpress.XtraEditors.CheckedListBoxControl
  Friend WithEvents rootUGs As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents grpUGs As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemUGs As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents Page_FileName As DevExpress.XtraWizard.WizardPage
  Friend WithEvents lcFileName As DevExpress.XtraLayout.LayoutControl
  Friend WithEvents txtFileName As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
  Friend WithEvents rootFileName As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents grpFileName As DevExpress.XtraLayout.LayoutControlGroup
  Friend WithEvents itemFileName As DevExpress.XtraLayout.LayoutControlItem
  Friend WithEvents leerFileName As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
