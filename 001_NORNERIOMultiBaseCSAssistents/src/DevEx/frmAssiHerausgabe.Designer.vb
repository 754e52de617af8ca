Namespace DevEx
Partial Class frmAssiHerausgabe
   Inherits NORNERIO.Standard.Controls.DevEx.frmBase

   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Me.Wizzard = New NORNERIO.Standard.Controls.DevEx.WizardEx()
      Me.Page_Modus = New DevExpress.XtraWizard.WizardPage()
      Me.lcModus = New DevExpress.XtraLayout.LayoutControl()
      Me.cboModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.txtModusInfo = New DevExpress.XtraEditors.MemoEdit()
      Me.rootModus = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpModus = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemModus = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemModusInfo = New DevExpress.XtraLayout.LayoutControlItem()
      Me.Page_MTB = New DevExpress.XtraWizard.WizardPage()
      Me.lcMTB = New DevExpress.XtraLayout.LayoutControl()
      Me.txtMTB = New NORNERIO.Standard.Controls.DevEx.EingabeText()
      Me.cboMTBQ = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.cmdMTBAdd = New DevExpress.XtraEditors.SimpleButton()
      Me.lstMTB = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
      Me.rootMTB = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpMTBAdd = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemMTB = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemMTBQ = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemMTBAdd = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerMTBAdd = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.grpMTBListe = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemMTBListe = New DevExpress.XtraLayout.LayoutControlItem()
      Me.Page_Geometriequelle = New DevExpress.XtraWizard.WizardPage()
      Me.lcGeoQuelle = New DevExpress.XtraLayout.LayoutControl()
      Me.optRaeumlicherFilter = New DevExpress.XtraEditors.CheckEdit()
      Me.optShapeFile = New DevExpress.XtraEditors.CheckEdit()
      Me.rootGeoQuelle = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpGeoQuelle = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemRaeumlicherFilter = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemShapeFileOption = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerGeoQuelle = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_Shape_Datei = New DevExpress.XtraWizard.WizardPage()
      Me.lcShapeDatei = New DevExpress.XtraLayout.LayoutControl()
      Me.txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
      Me.cboEPSGFilterShape = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
      Me.optAllShapes = New DevExpress.XtraEditors.CheckEdit()
      Me.optSingleShapes = New DevExpress.XtraEditors.CheckEdit()
      Me.rootShapeDatei = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpShapeDatei = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemShapeFilePfad = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemEPSGFilter = New DevExpress.XtraLayout.LayoutControlItem()
      Me.grpPolygonauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemAllShapes = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemSingleShapes = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerPolygonauswahl = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_Shape_Feld_Wert = New DevExpress.XtraWizard.WizardPage()
      Me.lcFeldWert = New DevExpress.XtraLayout.LayoutControl()
      Me.cboShapeField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.cboShapeValue = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.rootFeldWert = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpFeldWert = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemShapeField = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemShapeValue = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerFeldWert = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_RaemlicherFilter = New DevExpress.XtraWizard.WizardPage()
      Me.lcRaeumlich = New DevExpress.XtraLayout.LayoutControl()
      Me.txtSpatialQuery = New DevExpress.XtraEditors.TextEdit()
      Me.rootRaeumlich = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpRaeumlich = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemSpatialQuery = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerRaeumlich = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_Puffer = New DevExpress.XtraWizard.WizardPage()
      Me.lcPuffer = New DevExpress.XtraLayout.LayoutControl()
      Me.cboAddBuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
      Me.cboBuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
      Me.rootPuffer = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpPuffer = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemAddBuffer = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemBuffer = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerPuffer = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_Artenauswahl = New DevExpress.XtraWizard.WizardPage()
      Me.lcArtenauswahl = New DevExpress.XtraLayout.LayoutControl()
      Me.cboArtenModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.cmdArtenAddArt = New DevExpress.XtraEditors.SimpleButton()
      Me.cmdArtenAddArtengruppe = New DevExpress.XtraEditors.SimpleButton()
      Me.cmdArtenAddSchutzstatus = New DevExpress.XtraEditors.SimpleButton()
      Me.cmdArtenAddStoerungsempfindliche = New DevExpress.XtraEditors.SimpleButton()
      Me.lstArten = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
      Me.rootArtenauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpFiltermodus = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemArtenModus = New DevExpress.XtraLayout.LayoutControlItem()
      Me.grpHinzufuegen = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemAddArt = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemAddArtengruppe = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemAddSchutzstatus = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemAddStoerungsempfindliche = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerHinzufuegen = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.grpFilterelemente = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemArtenListe = New DevExpress.XtraLayout.LayoutControlItem()
      Me.Page_Eigenschaften = New DevExpress.XtraWizard.WizardPage()
      Me.lcEigenschaften = New DevExpress.XtraLayout.LayoutControl()
      Me.cboMinTolerance = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
      Me.txtStartJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
      Me.txtEndJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
      Me.chkHerausgabe = New DevExpress.XtraEditors.CheckEdit()
      Me.chkVerwendung_KeineHerausgabe = New DevExpress.XtraEditors.CheckEdit()
      Me.chkVerwendung_Reduziert = New DevExpress.XtraEditors.CheckEdit()
      Me.rootEigenschaften = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpWeitereFilter = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemMinTolerance = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemStartJahr = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemEndJahr = New DevExpress.XtraLayout.LayoutControlItem()
      Me.grpWeitereHerausgabe = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemVerwendungKeine = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemVerwendungReduziert = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerEigenschaften = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_Ausgabepfad = New DevExpress.XtraWizard.WizardPage()
      Me.lcAusgabe = New DevExpress.XtraLayout.LayoutControl()
      Me.txtAusgabePath = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
      Me.cboFormatShapeFile = New NORNERIO.Standard.Controls.DevEx.Eingabe()
      Me.cboFormatMBCS = New NORNERIO.Standard.Controls.DevEx.Eingabe()
      Me.cboEPSGExport = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
      Me.rootAusgabe = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpAusgabe = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemAusgabePath = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemFormatShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemFormatMBCS = New DevExpress.XtraLayout.LayoutControlItem()
      Me.itemEPSGExport = New DevExpress.XtraLayout.LayoutControlItem()
      Me.leerAusgabe = New DevExpress.XtraLayout.EmptySpaceItem()
      Me.Page_Zusammenfassung = New DevExpress.XtraWizard.WizardPage()
      Me.lcZusammenfassung = New DevExpress.XtraLayout.LayoutControl()
      Me.ListInfo = New NORNERIO.Standard.Controls.ListInfo()
      Me.rootZusammenfassung = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.grpZusammenfassung = New DevExpress.XtraLayout.LayoutControlGroup()
      Me.itemListInfo = New DevExpress.XtraLayout.LayoutControlItem()
      CType(Me.Wizzard, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Wizzard.SuspendLayout()
      Me.Page_Modus.SuspendLayout()
      CType(Me.lcModus, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcModus.SuspendLayout()
      CType(Me.cboModus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txtModusInfo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootModus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpModus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemModus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemModusInfo, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_MTB.SuspendLayout()
      CType(Me.lcMTB, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcMTB.SuspendLayout()
      CType(Me.txtMTB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cboMTBQ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootMTB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpMTBAdd, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemMTBQ, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemMTBAdd, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerMTBAdd, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpMTBListe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemMTBListe, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Geometriequelle.SuspendLayout()
      CType(Me.lcGeoQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcGeoQuelle.SuspendLayout()
      CType(Me.optRaeumlicherFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.optShapeFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootGeoQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpGeoQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemRaeumlicherFilter, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemShapeFileOption, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerGeoQuelle, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Shape_Datei.SuspendLayout()
      CType(Me.lcShapeDatei, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcShapeDatei.SuspendLayout()
      CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.optAllShapes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.optSingleShapes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootShapeDatei, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpShapeDatei, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemShapeFilePfad, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemEPSGFilter, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpPolygonauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAllShapes, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemSingleShapes, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerPolygonauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Shape_Feld_Wert.SuspendLayout()
      CType(Me.lcFeldWert, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcFeldWert.SuspendLayout()
      CType(Me.cboShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.cboShapeValue, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootFeldWert, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpFeldWert, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemShapeValue, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerFeldWert, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_RaemlicherFilter.SuspendLayout()
      CType(Me.lcRaeumlich, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcRaeumlich.SuspendLayout()
      CType(Me.txtSpatialQuery.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootRaeumlich, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpRaeumlich, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemSpatialQuery, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerRaeumlich, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Puffer.SuspendLayout()
      CType(Me.lcPuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcPuffer.SuspendLayout()
      CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootPuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpPuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAddBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerPuffer, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Artenauswahl.SuspendLayout()
      CType(Me.lcArtenauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcArtenauswahl.SuspendLayout()
      CType(Me.cboArtenModus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootArtenauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpFiltermodus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemArtenModus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpHinzufuegen, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAddArt, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAddArtengruppe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAddSchutzstatus, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAddStoerungsempfindliche, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerHinzufuegen, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpFilterelemente, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemArtenListe, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Eigenschaften.SuspendLayout()
      CType(Me.lcEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcEigenschaften.SuspendLayout()
      CType(Me.cboMinTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txtStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.txtEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.chkVerwendung_KeineHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.chkVerwendung_Reduziert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpWeitereFilter, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemMinTolerance, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpWeitereHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemVerwendungKeine, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemVerwendungReduziert, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerEigenschaften, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Ausgabepfad.SuspendLayout()
      CType(Me.lcAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcAusgabe.SuspendLayout()
      CType(Me.txtAusgabePath, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.rootAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemAusgabePath, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemFormatShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemFormatMBCS, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemEPSGExport, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.leerAusgabe, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.Page_Zusammenfassung.SuspendLayout()
      CType(Me.lcZusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.lcZusammenfassung.SuspendLayout()
      CType(Me.rootZusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpZusammenfassung, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.itemListInfo, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'Wizzard
      '
      Me.Wizzard.AccessibleDescription = "Assistent für die Herausgabe von Beobachtungsdaten."
      Me.Wizzard.AccessibleName = "Herausgabeassistent"
      Me.Wizzard.Controls.Add(Me.Page_Modus)
      Me.Wizzard.Controls.Add(Me.Page_MTB)
      Me.Wizzard.Controls.Add(Me.Page_Geometriequelle)
      Me.Wizzard.Controls.Add(Me.Page_Shape_Datei)
      Me.Wizzard.Controls.Add(Me.Page_Shape_Feld_Wert)
      Me.Wizzard.Controls.Add(Me.Page_RaemlicherFilter)
      Me.Wizzard.Controls.Add(Me.Page_Puffer)
      Me.Wizzard.Controls.Add(Me.Page_Artenauswahl)
      Me.Wizzard.Controls.Add(Me.Page_Eigenschaften)
      Me.Wizzard.Controls.Add(Me.Page_Ausgabepfad)
      Me.Wizzard.Controls.Add(Me.Page_Zusammenfassung)
      Me.Wizzard.Dock = System.Windows.Forms.DockStyle.Fill
      Me.Wizzard.Location = New System.Drawing.Point(0, 0)
      Me.Wizzard.Name = "Wizzard"
      Me.Wizzard.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Modus, Me.Page_MTB, Me.Page_Geometriequelle, Me.Page_Shape_Datei, Me.Page_Shape_Feld_Wert, Me.Page_RaemlicherFilter, Me.Page_Puffer, Me.Page_Artenauswahl, Me.Page_Eigenschaften, Me.Page_Ausgabepfad, Me.Page_Zusammenfassung})
      Me.Wizzard.Size = New System.Drawing.Size(800, 600)
      Me.Wizzard.TabIndex = 0
      '
      'Page_Modus
      '
      Me.Page_Modus.AllowBack = False
      Me.Page_Modus.Controls.Add(Me.lcModus)
      Me.Page_Modus.DescriptionText = "Wählen Sie den Modus für die Herausgabe."
      Me.Page_Modus.Name = "Page_Modus"
      Me.Page_Modus.Size = New System.Drawing.Size(766, 433)
      Me.Page_Modus.Text = "Herausgabemodus auswählen"
      '
      'lcModus
      '
      Me.lcModus.Controls.Add(Me.cboModus)
      Me.lcModus.Controls.Add(Me.txtModusInfo)
      Me.lcModus.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcModus.Location = New System.Drawing.Point(0, 0)
      Me.lcModus.Name = "lcModus"
      Me.lcModus.Root = Me.rootModus
      Me.lcModus.Size = New System.Drawing.Size(766, 433)
      Me.lcModus.TabIndex = 0
      Me.lcModus.Text = "lcModus"
      '
      'cboModus
      '
      Me.cboModus.AccessibleDescription = "Legt fest, welche Art von Herausgabe erzeugt wird."
      Me.cboModus.AccessibleName = "Herausgabemodus"
      Me.cboModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboModus.Location = New System.Drawing.Point(26, 38)
      Me.cboModus.Name = "cboModus"
      Me.cboModus.SelectOnFocus = True
      Me.cboModus.Size = New System.Drawing.Size(714, 21)
      Me.cboModus.TabIndex = 0
      '
      'txtModusInfo
      '
      Me.txtModusInfo.AccessibleDescription = "Erläutert, welche Filter der gewählte Herausgabemodus verwendet."
      Me.txtModusInfo.AccessibleName = "Beschreibung des Herausgabemodus"
      Me.txtModusInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtModusInfo.Location = New System.Drawing.Point(26, 63)
      Me.txtModusInfo.Name = "txtModusInfo"
      Me.txtModusInfo.Properties.ReadOnly = True
      Me.txtModusInfo.Size = New System.Drawing.Size(714, 346)
      Me.txtModusInfo.StyleController = Me.lcModus
      Me.txtModusInfo.TabIndex = 1
      '
      'rootModus
      '
      Me.rootModus.GroupBordersVisible = False
      Me.rootModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModus})
      Me.rootModus.Name = "rootModus"
      Me.rootModus.Size = New System.Drawing.Size(766, 433)
      Me.rootModus.TextVisible = False
      '
      'grpModus
      '
      Me.grpModus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemModus, Me.itemModusInfo})
      Me.grpModus.Location = New System.Drawing.Point(0, 0)
      Me.grpModus.Name = "grpModus"
      Me.grpModus.Size = New System.Drawing.Size(746, 413)
      Me.grpModus.Text = "Herausgabemodus"
      '
      'itemModus
      '
      Me.itemModus.Control = Me.cboModus
      Me.itemModus.Location = New System.Drawing.Point(0, 0)
      Me.itemModus.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemModus.MinSize = New System.Drawing.Size(54, 25)
      Me.itemModus.Name = "itemModus"
      Me.itemModus.Size = New System.Drawing.Size(722, 25)
      Me.itemModus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemModus.TextVisible = False
      '
      'itemModusInfo
      '
      Me.itemModusInfo.Control = Me.txtModusInfo
      Me.itemModusInfo.Location = New System.Drawing.Point(0, 25)
      Me.itemModusInfo.Name = "itemModusInfo"
      Me.itemModusInfo.Size = New System.Drawing.Size(722, 350)
      Me.itemModusInfo.TextVisible = False
      '
      'Page_MTB
      '
      Me.Page_MTB.Controls.Add(Me.lcMTB)
      Me.Page_MTB.DescriptionText = "Fügen Sie Messtischblätter und Quadranten für die Filterung hinzu."
      Me.Page_MTB.Name = "Page_MTB"
      Me.Page_MTB.Size = New System.Drawing.Size(766, 433)
      Me.Page_MTB.Text = "Messtischblätter festlegen"
      '
      'lcMTB
      '
      Me.lcMTB.Controls.Add(Me.txtMTB)
      Me.lcMTB.Controls.Add(Me.cboMTBQ)
      Me.lcMTB.Controls.Add(Me.cmdMTBAdd)
      Me.lcMTB.Controls.Add(Me.lstMTB)
      Me.lcMTB.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcMTB.Location = New System.Drawing.Point(0, 0)
      Me.lcMTB.Name = "lcMTB"
      Me.lcMTB.Root = Me.rootMTB
      Me.lcMTB.Size = New System.Drawing.Size(766, 433)
      Me.lcMTB.TabIndex = 0
      Me.lcMTB.Text = "lcMTB"
      '
      'txtMTB
      '
      Me.txtMTB.AccessibleDescription = "Nummer des Messtischblattes, das hinzugefügt werden soll."
      Me.txtMTB.AccessibleName = "MTB"
      Me.txtMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtMTB.AllowedChars = "0123456789"
      Me.txtMTB.Location = New System.Drawing.Point(112, 38)
      Me.txtMTB.MaxLength = 4
      Me.txtMTB.Name = "txtMTB"
      Me.txtMTB.SelectOnFocus = True
      Me.txtMTB.Size = New System.Drawing.Size(596, 21)
      Me.txtMTB.TabIndex = 0
      Me.txtMTB.Value = ""
      '
      'cboMTBQ
      '
      Me.cboMTBQ.AccessibleDescription = "Quadrant des Messtischblattes, oder das gesamte Messtischblatt."
      Me.cboMTBQ.AccessibleName = "Quadrant"
      Me.cboMTBQ.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboMTBQ.Location = New System.Drawing.Point(112, 63)
      Me.cboMTBQ.Name = "cboMTBQ"
      Me.cboMTBQ.SelectOnFocus = True
      Me.cboMTBQ.Size = New System.Drawing.Size(596, 21)
      Me.cboMTBQ.TabIndex = 1
      '
      'cmdMTBAdd
      '
      Me.cmdMTBAdd.AccessibleDescription = "Übernimmt das eingegebene Messtischblatt in das Suchgebiet."
      Me.cmdMTBAdd.AccessibleName = "MTB hinzufügen"
      Me.cmdMTBAdd.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.cmdMTBAdd.Location = New System.Drawing.Point(714, 38)
      Me.cmdMTBAdd.Name = "cmdMTBAdd"
      Me.cmdMTBAdd.Size = New System.Drawing.Size(26, 26)
      Me.cmdMTBAdd.TabIndex = 2
      Me.cmdMTBAdd.ToolTip = "Übernimmt das eingegebene Messtischblatt in das Suchgebiet."
      Me.cmdMTBAdd.ToolTipTitle = "MTB / MTBQ hinzufügen"
      '
      'lstMTB
      '
      Me.lstMTB.AccessibleDescription = "Messtischblätter und Quadranten, die das Suchgebiet bilden."
      Me.lstMTB.AccessibleName = "Suchgebiet"
      Me.lstMTB.AccessibleRole = System.Windows.Forms.AccessibleRole.List
      Me.lstMTB.Location = New System.Drawing.Point(26, 158)
      Me.lstMTB.Name = "lstMTB"
      Me.lstMTB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
      Me.lstMTB.Size = New System.Drawing.Size(714, 251)
      Me.lstMTB.TabIndex = 5
      '
      'rootMTB
      '
      Me.rootMTB.GroupBordersVisible = False
      Me.rootMTB.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMTBAdd, Me.grpMTBListe})
      Me.rootMTB.Name = "rootMTB"
      Me.rootMTB.Size = New System.Drawing.Size(766, 433)
      Me.rootMTB.TextVisible = False
      '
      'grpMTBAdd
      '
      Me.grpMTBAdd.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMTB, Me.itemMTBQ, Me.itemMTBAdd, Me.leerMTBAdd})
      Me.grpMTBAdd.Location = New System.Drawing.Point(0, 0)
      Me.grpMTBAdd.Name = "grpMTBAdd"
      Me.grpMTBAdd.Size = New System.Drawing.Size(746, 90)
      Me.grpMTBAdd.Text = "MTB / MTBQ hinzufügen"
      '
      'itemMTB
      '
      Me.itemMTB.Control = Me.txtMTB
      Me.itemMTB.Location = New System.Drawing.Point(0, 0)
      Me.itemMTB.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemMTB.MinSize = New System.Drawing.Size(54, 25)
      Me.itemMTB.Name = "itemMTB"
      Me.itemMTB.Size = New System.Drawing.Size(692, 25)
      Me.itemMTB.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemMTB.Text = "&MTB"
      '
      'itemMTBQ
      '
      Me.itemMTBQ.Control = Me.cboMTBQ
      Me.itemMTBQ.Location = New System.Drawing.Point(0, 25)
      Me.itemMTBQ.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemMTBQ.MinSize = New System.Drawing.Size(54, 25)
      Me.itemMTBQ.Name = "itemMTBQ"
      Me.itemMTBQ.Size = New System.Drawing.Size(692, 25)
      Me.itemMTBQ.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemMTBQ.Text = "&Quadrant"
      '
      'itemMTBAdd
      '
      Me.itemMTBAdd.Control = Me.cmdMTBAdd
      Me.itemMTBAdd.Location = New System.Drawing.Point(692, 0)
      Me.itemMTBAdd.MaxSize = New System.Drawing.Size(30, 30)
      Me.itemMTBAdd.MinSize = New System.Drawing.Size(30, 30)
      Me.itemMTBAdd.Name = "itemMTBAdd"
      Me.itemMTBAdd.Size = New System.Drawing.Size(30, 30)
      Me.itemMTBAdd.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemMTBAdd.TextVisible = False
      '
      'leerMTBAdd
      '
      Me.leerMTBAdd.AllowHotTrack = False
      Me.leerMTBAdd.Location = New System.Drawing.Point(692, 30)
      Me.leerMTBAdd.MaxSize = New System.Drawing.Size(30, 0)
      Me.leerMTBAdd.MinSize = New System.Drawing.Size(30, 10)
      Me.leerMTBAdd.Name = "leerMTBAdd"
      Me.leerMTBAdd.Size = New System.Drawing.Size(30, 20)
      Me.leerMTBAdd.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      '
      'grpMTBListe
      '
      Me.grpMTBListe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMTBListe})
      Me.grpMTBListe.Location = New System.Drawing.Point(0, 90)
      Me.grpMTBListe.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
      Me.grpMTBListe.Name = "grpMTBListe"
      Me.grpMTBListe.Size = New System.Drawing.Size(746, 323)
      Me.grpMTBListe.Text = "Suchgebiet"
      '
      'itemMTBListe
      '
      Me.itemMTBListe.Control = Me.lstMTB
      Me.itemMTBListe.Location = New System.Drawing.Point(0, 0)
      Me.itemMTBListe.Name = "itemMTBListe"
      Me.itemMTBListe.Size = New System.Drawing.Size(722, 255)
      Me.itemMTBListe.TextVisible = False
      '
      'Page_Geometriequelle
      '
      Me.Page_Geometriequelle.Controls.Add(Me.lcGeoQuelle)
      Me.Page_Geometriequelle.DescriptionText = "Wählen Sie eine Quelle für Ihre Suchgeometrie aus."
      Me.Page_Geometriequelle.Name = "Page_Geometriequelle"
      Me.Page_Geometriequelle.Size = New System.Drawing.Size(766, 433)
      Me.Page_Geometriequelle.Text = "Suchgeometrie festlegen"
      '
      'lcGeoQuelle
      '
      Me.lcGeoQuelle.Controls.Add(Me.optRaeumlicherFilter)
      Me.lcGeoQuelle.Controls.Add(Me.optShapeFile)
      Me.lcGeoQuelle.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcGeoQuelle.Location = New System.Drawing.Point(0, 0)
      Me.lcGeoQuelle.Name = "lcGeoQuelle"
      Me.lcGeoQuelle.Root = Me.rootGeoQuelle
      Me.lcGeoQuelle.Size = New System.Drawing.Size(766, 433)
      Me.lcGeoQuelle.TabIndex = 0
      Me.lcGeoQuelle.Text = "lcGeoQuelle"
      '
      'optRaeumlicherFilter
      '
      Me.optRaeumlicherFilter.AccessibleDescription = "Die Suchgeometrie wird in der Karte digitalisiert."
      Me.optRaeumlicherFilter.AccessibleName = "Suchgeometrie digitalisieren"
      Me.optRaeumlicherFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
      Me.optRaeumlicherFilter.Location = New System.Drawing.Point(26, 38)
      Me.optRaeumlicherFilter.Name = "optRaeumlicherFilter"
      Me.optRaeumlicherFilter.Properties.Caption = "Suchgeometrie &digitalisieren"
      Me.optRaeumlicherFilter.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
      Me.optRaeumlicherFilter.Properties.RadioGroupIndex = 1
      Me.optRaeumlicherFilter.Size = New System.Drawing.Size(714, 20)
      Me.optRaeumlicherFilter.StyleController = Me.lcGeoQuelle
      Me.optRaeumlicherFilter.TabIndex = 0
      '
      'optShapeFile
      '
      Me.optShapeFile.AccessibleDescription = "Die Suchgeometrie stammt aus einer Polygon-Shape-Datei."
      Me.optShapeFile.AccessibleName = "Polygon-Shape-Datei verwenden"
      Me.optShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
      Me.optShapeFile.Location = New System.Drawing.Point(26, 63)
      Me.optShapeFile.Name = "optShapeFile"
      Me.optShapeFile.Properties.Caption = "&Polygon-Shape-Datei verwenden"
      Me.optShapeFile.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
      Me.optShapeFile.Properties.RadioGroupIndex = 1
      Me.optShapeFile.Size = New System.Drawing.Size(714, 20)
      Me.optShapeFile.StyleController = Me.lcGeoQuelle
      Me.optShapeFile.TabIndex = 1
      '
      'rootGeoQuelle
      '
      Me.rootGeoQuelle.GroupBordersVisible = False
      Me.rootGeoQuelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGeoQuelle})
      Me.rootGeoQuelle.Name = "rootGeoQuelle"
      Me.rootGeoQuelle.Size = New System.Drawing.Size(766, 433)
      Me.rootGeoQuelle.TextVisible = False
      '
      'grpGeoQuelle
      '
      Me.grpGeoQuelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRaeumlicherFilter, Me.itemShapeFileOption, Me.leerGeoQuelle})
      Me.grpGeoQuelle.Location = New System.Drawing.Point(0, 0)
      Me.grpGeoQuelle.Name = "grpGeoQuelle"
      Me.grpGeoQuelle.Size = New System.Drawing.Size(746, 413)
      Me.grpGeoQuelle.Text = "Geometriequelle"
      '
      'itemRaeumlicherFilter
      '
      Me.itemRaeumlicherFilter.Control = Me.optRaeumlicherFilter
      Me.itemRaeumlicherFilter.Location = New System.Drawing.Point(0, 0)
      Me.itemRaeumlicherFilter.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemRaeumlicherFilter.MinSize = New System.Drawing.Size(54, 25)
      Me.itemRaeumlicherFilter.Name = "itemRaeumlicherFilter"
      Me.itemRaeumlicherFilter.Size = New System.Drawing.Size(722, 25)
      Me.itemRaeumlicherFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemRaeumlicherFilter.TextVisible = False
      '
      'itemShapeFileOption
      '
      Me.itemShapeFileOption.Control = Me.optShapeFile
      Me.itemShapeFileOption.Location = New System.Drawing.Point(0, 25)
      Me.itemShapeFileOption.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemShapeFileOption.MinSize = New System.Drawing.Size(54, 25)
      Me.itemShapeFileOption.Name = "itemShapeFileOption"
      Me.itemShapeFileOption.Size = New System.Drawing.Size(722, 25)
      Me.itemShapeFileOption.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemShapeFileOption.TextVisible = False
      '
      'leerGeoQuelle
      '
      Me.leerGeoQuelle.AllowHotTrack = False
      Me.leerGeoQuelle.Location = New System.Drawing.Point(0, 50)
      Me.leerGeoQuelle.Name = "leerGeoQuelle"
      Me.leerGeoQuelle.Size = New System.Drawing.Size(722, 325)
      '
      'Page_Shape_Datei
      '
      Me.Page_Shape_Datei.Controls.Add(Me.lcShapeDatei)
      Me.Page_Shape_Datei.DescriptionText = "Wählen Sie eine Polygon-Shape-Datei für die Filterung. Geben Sie das Referenzsyst" & _
   "em an, wenn dieses nicht erkannt wird."
      Me.Page_Shape_Datei.Name = "Page_Shape_Datei"
      Me.Page_Shape_Datei.Size = New System.Drawing.Size(766, 433)
      Me.Page_Shape_Datei.Text = "Shape-Datei auswählen"
      '
      'lcShapeDatei
      '
      Me.lcShapeDatei.Controls.Add(Me.txtShapeFile)
      Me.lcShapeDatei.Controls.Add(Me.cboEPSGFilterShape)
      Me.lcShapeDatei.Controls.Add(Me.optAllShapes)
      Me.lcShapeDatei.Controls.Add(Me.optSingleShapes)
      Me.lcShapeDatei.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcShapeDatei.Location = New System.Drawing.Point(0, 0)
      Me.lcShapeDatei.Name = "lcShapeDatei"
      Me.lcShapeDatei.Root = Me.rootShapeDatei
      Me.lcShapeDatei.Size = New System.Drawing.Size(766, 433)
      Me.lcShapeDatei.TabIndex = 0
      Me.lcShapeDatei.Text = "lcShapeDatei"
      '
      'txtShapeFile
      '
      Me.txtShapeFile.AccessibleDescription = "Polygon-Shape-Datei, die das Suchgebiet enthält."
      Me.txtShapeFile.AccessibleName = "Shape-Datei"
      Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtShapeFile.AllowedChars = ""
      Me.txtShapeFile.ButtonToolTip = "Öffnet die Dateiauswahl."
      Me.txtShapeFile.Location = New System.Drawing.Point(139, 38)
      Me.txtShapeFile.MaxLength = 0
      Me.txtShapeFile.Name = "txtShapeFile"
      Me.txtShapeFile.SelectOnFocus = True
      Me.txtShapeFile.Size = New System.Drawing.Size(601, 21)
      Me.txtShapeFile.TabIndex = 0
      Me.txtShapeFile.Value = ""
      '
      'cboEPSGFilterShape
      '
      Me.cboEPSGFilterShape.AccessibleDescription = "Referenzsystem, in dem die Koordinaten der Shape-Datei vorliegen."
      Me.cboEPSGFilterShape.AccessibleName = "Referenzsystem der Shape-Datei"
      Me.cboEPSGFilterShape.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboEPSGFilterShape.Location = New System.Drawing.Point(139, 63)
      Me.cboEPSGFilterShape.Name = "cboEPSGFilterShape"
      Me.cboEPSGFilterShape.Size = New System.Drawing.Size(601, 21)
      Me.cboEPSGFilterShape.TabIndex = 1
      '
      'optAllShapes
      '
      Me.optAllShapes.AccessibleDescription = "Alle Elemente der Shape-Datei bilden das Suchgebiet."
      Me.optAllShapes.AccessibleName = "Alle Elemente verwenden"
      Me.optAllShapes.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
      Me.optAllShapes.Location = New System.Drawing.Point(26, 118)
      Me.optAllShapes.Name = "optAllShapes"
      Me.optAllShapes.Properties.Caption = "&Alle Elemente für die Filterung verwenden"
      Me.optAllShapes.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
      Me.optAllShapes.Properties.RadioGroupIndex = 2
      Me.optAllShapes.Size = New System.Drawing.Size(714, 20)
      Me.optAllShapes.StyleController = Me.lcShapeDatei
      Me.optAllShapes.TabIndex = 2
      '
      'optSingleShapes
      '
      Me.optSingleShapes.AccessibleDescription = "Nur die Elemente mit der gewählten Feld-Wert-Kombination bilden das Suchgebiet."
      Me.optSingleShapes.AccessibleName = "Einzelne Elemente verwenden"
      Me.optSingleShapes.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
      Me.optSingleShapes.Location = New System.Drawing.Point(26, 143)
      Me.optSingleShapes.Name = "optSingleShapes"
      Me.optSingleShapes.Properties.Caption = "&Einzelne Elemente für die Filterung verwenden"
      Me.optSingleShapes.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
      Me.optSingleShapes.Properties.RadioGroupIndex = 2
      Me.optSingleShapes.Size = New System.Drawing.Size(714, 20)
      Me.optSingleShapes.StyleController = Me.lcShapeDatei
      Me.optSingleShapes.TabIndex = 3
      '
      'rootShapeDatei
      '
      Me.rootShapeDatei.GroupBordersVisible = False
      Me.rootShapeDatei.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpShapeDatei, Me.grpPolygonauswahl})
      Me.rootShapeDatei.Name = "rootShapeDatei"
      Me.rootShapeDatei.Size = New System.Drawing.Size(766, 433)
      Me.rootShapeDatei.TextVisible = False
      '
      'grpShapeDatei
      '
      Me.grpShapeDatei.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFilePfad, Me.itemEPSGFilter})
      Me.grpShapeDatei.Location = New System.Drawing.Point(0, 0)
      Me.grpShapeDatei.Name = "grpShapeDatei"
      Me.grpShapeDatei.Size = New System.Drawing.Size(746, 80)
      Me.grpShapeDatei.Text = "Shape-Datei"
      '
      'itemShapeFilePfad
      '
      Me.itemShapeFilePfad.Control = Me.txtShapeFile
      Me.itemShapeFilePfad.Location = New System.Drawing.Point(0, 0)
      Me.itemShapeFilePfad.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemShapeFilePfad.MinSize = New System.Drawing.Size(54, 25)
      Me.itemShapeFilePfad.Name = "itemShapeFilePfad"
      Me.itemShapeFilePfad.Size = New System.Drawing.Size(722, 25)
      Me.itemShapeFilePfad.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemShapeFilePfad.Text = "&Shape-Datei"
      '
      'itemEPSGFilter
      '
      Me.itemEPSGFilter.Control = Me.cboEPSGFilterShape
      Me.itemEPSGFilter.Location = New System.Drawing.Point(0, 25)
      Me.itemEPSGFilter.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemEPSGFilter.MinSize = New System.Drawing.Size(54, 25)
      Me.itemEPSGFilter.Name = "itemEPSGFilter"
      Me.itemEPSGFilter.Size = New System.Drawing.Size(722, 25)
      Me.itemEPSGFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemEPSGFilter.Text = "&Referenzsystem"
      '
      'grpPolygonauswahl
      '
      Me.grpPolygonauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAllShapes, Me.itemSingleShapes, Me.leerPolygonauswahl})
      Me.grpPolygonauswahl.Location = New System.Drawing.Point(0, 80)
      Me.grpPolygonauswahl.Name = "grpPolygonauswahl"
      Me.grpPolygonauswahl.Size = New System.Drawing.Size(746, 333)
      Me.grpPolygonauswahl.Text = "Polygonauswahl"
      '
      'itemAllShapes
      '
      Me.itemAllShapes.Control = Me.optAllShapes
      Me.itemAllShapes.Location = New System.Drawing.Point(0, 0)
      Me.itemAllShapes.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemAllShapes.MinSize = New System.Drawing.Size(54, 25)
      Me.itemAllShapes.Name = "itemAllShapes"
      Me.itemAllShapes.Size = New System.Drawing.Size(722, 25)
      Me.itemAllShapes.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAllShapes.TextVisible = False
      '
      'itemSingleShapes
      '
      Me.itemSingleShapes.Control = Me.optSingleShapes
      Me.itemSingleShapes.Location = New System.Drawing.Point(0, 25)
      Me.itemSingleShapes.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemSingleShapes.MinSize = New System.Drawing.Size(54, 25)
      Me.itemSingleShapes.Name = "itemSingleShapes"
      Me.itemSingleShapes.Size = New System.Drawing.Size(722, 25)
      Me.itemSingleShapes.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemSingleShapes.TextVisible = False
      '
      'leerPolygonauswahl
      '
      Me.leerPolygonauswahl.AllowHotTrack = False
      Me.leerPolygonauswahl.Location = New System.Drawing.Point(0, 50)
      Me.leerPolygonauswahl.Name = "leerPolygonauswahl"
      Me.leerPolygonauswahl.Size = New System.Drawing.Size(722, 245)
      '
      'Page_Shape_Feld_Wert
      '
      Me.Page_Shape_Feld_Wert.Controls.Add(Me.lcFeldWert)
      Me.Page_Shape_Feld_Wert.DescriptionText = "Wählen Sie über die Feld-Wert-Kombination die gewünschten Parameter für die Filte" & _
   "rung."
      Me.Page_Shape_Feld_Wert.Name = "Page_Shape_Feld_Wert"
      Me.Page_Shape_Feld_Wert.Size = New System.Drawing.Size(766, 433)
      Me.Page_Shape_Feld_Wert.Text = "Elemente auswählen"
      '
      'lcFeldWert
      '
      Me.lcFeldWert.Controls.Add(Me.cboShapeField)
      Me.lcFeldWert.Controls.Add(Me.cboShapeValue)
      Me.lcFeldWert.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcFeldWert.Location = New System.Drawing.Point(0, 0)
      Me.lcFeldWert.Name = "lcFeldWert"
      Me.lcFeldWert.Root = Me.rootFeldWert
      Me.lcFeldWert.Size = New System.Drawing.Size(766, 433)
      Me.lcFeldWert.TabIndex = 0
      Me.lcFeldWert.Text = "lcFeldWert"
      '
      'cboShapeField
      '
      Me.cboShapeField.AccessibleDescription = "Feld der Shape-Datei, in dem der gesuchte Wert steht."
      Me.cboShapeField.AccessibleName = "Shape-Feld"
      Me.cboShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboShapeField.Location = New System.Drawing.Point(112, 38)
      Me.cboShapeField.Name = "cboShapeField"
      Me.cboShapeField.SelectOnFocus = True
      Me.cboShapeField.Size = New System.Drawing.Size(628, 21)
      Me.cboShapeField.TabIndex = 0
      '
      'cboShapeValue
      '
      Me.cboShapeValue.AccessibleDescription = "Wert, den das gewählte Feld haben muss."
      Me.cboShapeValue.AccessibleName = "Wert"
      Me.cboShapeValue.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboShapeValue.Location = New System.Drawing.Point(112, 63)
      Me.cboShapeValue.Name = "cboShapeValue"
      Me.cboShapeValue.SelectOnFocus = True
      Me.cboShapeValue.Size = New System.Drawing.Size(628, 21)
      Me.cboShapeValue.TabIndex = 1
      '
      'rootFeldWert
      '
      Me.rootFeldWert.GroupBordersVisible = False
      Me.rootFeldWert.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFeldWert})
      Me.rootFeldWert.Name = "rootFeldWert"
      Me.rootFeldWert.Size = New System.Drawing.Size(766, 433)
      Me.rootFeldWert.TextVisible = False
      '
      'grpFeldWert
      '
      Me.grpFeldWert.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeField, Me.itemShapeValue, Me.leerFeldWert})
      Me.grpFeldWert.Location = New System.Drawing.Point(0, 0)
      Me.grpFeldWert.Name = "grpFeldWert"
      Me.grpFeldWert.Size = New System.Drawing.Size(746, 413)
      Me.grpFeldWert.Text = "Feld-Wert-Kombination"
      '
      'itemShapeField
      '
      Me.itemShapeField.Control = Me.cboShapeField
      Me.itemShapeField.Location = New System.Drawing.Point(0, 0)
      Me.itemShapeField.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemShapeField.MinSize = New System.Drawing.Size(54, 25)
      Me.itemShapeField.Name = "itemShapeField"
      Me.itemShapeField.Size = New System.Drawing.Size(722, 25)
      Me.itemShapeField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemShapeField.Text = "Shape-&Feld"
      '
      'itemShapeValue
      '
      Me.itemShapeValue.Control = Me.cboShapeValue
      Me.itemShapeValue.Location = New System.Drawing.Point(0, 25)
      Me.itemShapeValue.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemShapeValue.MinSize = New System.Drawing.Size(54, 25)
      Me.itemShapeValue.Name = "itemShapeValue"
      Me.itemShapeValue.Size = New System.Drawing.Size(722, 25)
      Me.itemShapeValue.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemShapeValue.Text = "&Wert"
      '
      'leerFeldWert
      '
      Me.leerFeldWert.AllowHotTrack = False
      Me.leerFeldWert.Location = New System.Drawing.Point(0, 50)
      Me.leerFeldWert.Name = "leerFeldWert"
      Me.leerFeldWert.Size = New System.Drawing.Size(722, 325)
      '
      'Page_RaemlicherFilter
      '
      Me.Page_RaemlicherFilter.Controls.Add(Me.lcRaeumlich)
      Me.Page_RaemlicherFilter.DescriptionText = "Erstellen Sie eine Suchgeometrie."
      Me.Page_RaemlicherFilter.Name = "Page_RaemlicherFilter"
      Me.Page_RaemlicherFilter.Size = New System.Drawing.Size(766, 433)
      Me.Page_RaemlicherFilter.Text = "Suchgeometrie erstellen"
      '
      'lcRaeumlich
      '
      Me.lcRaeumlich.Controls.Add(Me.txtSpatialQuery)
      Me.lcRaeumlich.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcRaeumlich.Location = New System.Drawing.Point(0, 0)
      Me.lcRaeumlich.Name = "lcRaeumlich"
      Me.lcRaeumlich.Root = Me.rootRaeumlich
      Me.lcRaeumlich.Size = New System.Drawing.Size(766, 433)
      Me.lcRaeumlich.TabIndex = 0
      Me.lcRaeumlich.Text = "lcRaeumlich"
      '
      'txtSpatialQuery
      '
      Me.txtSpatialQuery.AccessibleDescription = "Zeigt, wie viele Filtergeometrien vorhanden sind."
      Me.txtSpatialQuery.AccessibleName = "Vorhandene Filtergeometrien"
      Me.txtSpatialQuery.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtSpatialQuery.Location = New System.Drawing.Point(26, 68)
      Me.txtSpatialQuery.Name = "txtSpatialQuery"
      Me.txtSpatialQuery.Properties.ReadOnly = True
      Me.txtSpatialQuery.Size = New System.Drawing.Size(714, 20)
      Me.txtSpatialQuery.StyleController = Me.lcRaeumlich
      Me.txtSpatialQuery.TabIndex = 3
      '
      'rootRaeumlich
      '
      Me.rootRaeumlich.GroupBordersVisible = False
      Me.rootRaeumlich.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRaeumlich})
      Me.rootRaeumlich.Name = "rootRaeumlich"
      Me.rootRaeumlich.Size = New System.Drawing.Size(766, 433)
      Me.rootRaeumlich.TextVisible = False
      '
      'grpRaeumlich
      '
      Me.grpRaeumlich.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSpatialQuery, Me.leerRaeumlich})
      Me.grpRaeumlich.Location = New System.Drawing.Point(0, 0)
      Me.grpRaeumlich.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
      Me.grpRaeumlich.Name = "grpRaeumlich"
      Me.grpRaeumlich.Size = New System.Drawing.Size(746, 413)
      Me.grpRaeumlich.Text = "Räumlicher Filter"
      '
      'itemSpatialQuery
      '
      Me.itemSpatialQuery.Control = Me.txtSpatialQuery
      Me.itemSpatialQuery.Location = New System.Drawing.Point(0, 0)
      Me.itemSpatialQuery.MaxSize = New System.Drawing.Size(0, 24)
      Me.itemSpatialQuery.MinSize = New System.Drawing.Size(54, 24)
      Me.itemSpatialQuery.Name = "itemSpatialQuery"
      Me.itemSpatialQuery.Size = New System.Drawing.Size(722, 24)
      Me.itemSpatialQuery.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemSpatialQuery.TextVisible = False
      '
      'leerRaeumlich
      '
      Me.leerRaeumlich.AllowHotTrack = False
      Me.leerRaeumlich.Location = New System.Drawing.Point(0, 24)
      Me.leerRaeumlich.Name = "leerRaeumlich"
      Me.leerRaeumlich.Size = New System.Drawing.Size(722, 321)
      '
      'Page_Puffer
      '
      Me.Page_Puffer.Controls.Add(Me.lcPuffer)
      Me.Page_Puffer.DescriptionText = "Legen Sie fest, ob die Suchgeometrie einen Puffer erhält."
      Me.Page_Puffer.Name = "Page_Puffer"
      Me.Page_Puffer.Size = New System.Drawing.Size(766, 433)
      Me.Page_Puffer.Text = "Puffer festlegen"
      '
      'lcPuffer
      '
      Me.lcPuffer.Controls.Add(Me.cboAddBuffer)
      Me.lcPuffer.Controls.Add(Me.cboBuffer)
      Me.lcPuffer.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcPuffer.Location = New System.Drawing.Point(0, 0)
      Me.lcPuffer.Name = "lcPuffer"
      Me.lcPuffer.Root = Me.rootPuffer
      Me.lcPuffer.Size = New System.Drawing.Size(766, 433)
      Me.lcPuffer.TabIndex = 0
      Me.lcPuffer.Text = "lcPuffer"
      '
      'cboAddBuffer
      '
      Me.cboAddBuffer.AccessibleDescription = "Legt einen Puffer um die Suchgeometrie."
      Me.cboAddBuffer.AccessibleName = "Puffer hinzufügen"
      Me.cboAddBuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboAddBuffer.Location = New System.Drawing.Point(26, 38)
      Me.cboAddBuffer.Name = "cboAddBuffer"
      Me.cboAddBuffer.SelectOnFocus = True
      Me.cboAddBuffer.AllowedChars = ""
      Me.cboAddBuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
      Me.cboAddBuffer.Size = New System.Drawing.Size(714, 20)
      Me.cboAddBuffer.TabIndex = 0
      '
      'cboBuffer
      '
      Me.cboBuffer.AccessibleDescription = "Breite des Puffers in Metern."
      Me.cboBuffer.AccessibleName = "Pufferweite"
      Me.cboBuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboBuffer.AllowedChars = "0123456789"
      Me.cboBuffer.Location = New System.Drawing.Point(139, 63)
      Me.cboBuffer.Name = "cboBuffer"
      Me.cboBuffer.SelectOnFocus = True
      Me.cboBuffer.Size = New System.Drawing.Size(601, 21)
      Me.cboBuffer.TabIndex = 1
      Me.cboBuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
      '
      'rootPuffer
      '
      Me.rootPuffer.GroupBordersVisible = False
      Me.rootPuffer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpPuffer})
      Me.rootPuffer.Name = "rootPuffer"
      Me.rootPuffer.Size = New System.Drawing.Size(766, 433)
      Me.rootPuffer.TextVisible = False
      '
      'grpPuffer
      '
      Me.grpPuffer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAddBuffer, Me.itemBuffer, Me.leerPuffer})
      Me.grpPuffer.Location = New System.Drawing.Point(0, 0)
      Me.grpPuffer.Name = "grpPuffer"
      Me.grpPuffer.Size = New System.Drawing.Size(746, 413)
      Me.grpPuffer.Text = "Puffer"
      '
      'itemAddBuffer
      '
      Me.itemAddBuffer.Control = Me.cboAddBuffer
      Me.itemAddBuffer.Location = New System.Drawing.Point(0, 0)
      Me.itemAddBuffer.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemAddBuffer.MinSize = New System.Drawing.Size(54, 25)
      Me.itemAddBuffer.Name = "itemAddBuffer"
      Me.itemAddBuffer.Size = New System.Drawing.Size(722, 25)
      Me.itemAddBuffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAddBuffer.Text = "&Puffer hinzufügen"
      '
      'itemBuffer
      '
      Me.itemBuffer.Control = Me.cboBuffer
      Me.itemBuffer.Location = New System.Drawing.Point(0, 25)
      Me.itemBuffer.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemBuffer.MinSize = New System.Drawing.Size(54, 25)
      Me.itemBuffer.Name = "itemBuffer"
      Me.itemBuffer.Size = New System.Drawing.Size(722, 25)
      Me.itemBuffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemBuffer.Text = "Pufferweite in &m"
      '
      'leerPuffer
      '
      Me.leerPuffer.AllowHotTrack = False
      Me.leerPuffer.Location = New System.Drawing.Point(0, 50)
      Me.leerPuffer.Name = "leerPuffer"
      Me.leerPuffer.Size = New System.Drawing.Size(722, 325)
      '
      'Page_Artenauswahl
      '
      Me.Page_Artenauswahl.Controls.Add(Me.lcArtenauswahl)
      Me.Page_Artenauswahl.DescriptionText = "Legen Sie bei Bedarf die Filterkriterien für die Herausgabe fest."
      Me.Page_Artenauswahl.Name = "Page_Artenauswahl"
      Me.Page_Artenauswahl.Size = New System.Drawing.Size(766, 433)
      Me.Page_Artenauswahl.Text = "Arten auswählen"
      '
      'lcArtenauswahl
      '
      Me.lcArtenauswahl.Controls.Add(Me.cboArtenModus)
      Me.lcArtenauswahl.Controls.Add(Me.cmdArtenAddArt)
      Me.lcArtenauswahl.Controls.Add(Me.cmdArtenAddArtengruppe)
      Me.lcArtenauswahl.Controls.Add(Me.cmdArtenAddSchutzstatus)
      Me.lcArtenauswahl.Controls.Add(Me.cmdArtenAddStoerungsempfindliche)
      Me.lcArtenauswahl.Controls.Add(Me.lstArten)
      Me.lcArtenauswahl.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcArtenauswahl.Location = New System.Drawing.Point(0, 0)
      Me.lcArtenauswahl.Name = "lcArtenauswahl"
      Me.lcArtenauswahl.Root = Me.rootArtenauswahl
      Me.lcArtenauswahl.Size = New System.Drawing.Size(766, 433)
      Me.lcArtenauswahl.TabIndex = 0
      Me.lcArtenauswahl.Text = "lcArtenauswahl"
      '
      'cboArtenModus
      '
      Me.cboArtenModus.AccessibleDescription = "Legt fest, ob die aufgeführten Arten ein- oder ausgeschlossen werden."
      Me.cboArtenModus.AccessibleName = "Filtermodus"
      Me.cboArtenModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboArtenModus.Location = New System.Drawing.Point(112, 38)
      Me.cboArtenModus.Name = "cboArtenModus"
      Me.cboArtenModus.SelectOnFocus = True
      Me.cboArtenModus.Size = New System.Drawing.Size(628, 21)
      Me.cboArtenModus.TabIndex = 0
      '
      'cmdArtenAddArt
      '
      Me.cmdArtenAddArt.AccessibleDescription = "Öffnet die Artenauswahl."
      Me.cmdArtenAddArt.AccessibleName = "Art hinzufügen"
      Me.cmdArtenAddArt.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.cmdArtenAddArt.Location = New System.Drawing.Point(26, 93)
      Me.cmdArtenAddArt.Name = "cmdArtenAddArt"
      Me.cmdArtenAddArt.Size = New System.Drawing.Size(160, 26)
      Me.cmdArtenAddArt.TabIndex = 1
      Me.cmdArtenAddArt.Text = "&Art"
      '
      'cmdArtenAddArtengruppe
      '
      Me.cmdArtenAddArtengruppe.AccessibleDescription = "Öffnet die Auswahl der Artengruppen."
      Me.cmdArtenAddArtengruppe.AccessibleName = "Artengruppe hinzufügen"
      Me.cmdArtenAddArtengruppe.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.cmdArtenAddArtengruppe.Location = New System.Drawing.Point(190, 93)
      Me.cmdArtenAddArtengruppe.Name = "cmdArtenAddArtengruppe"
      Me.cmdArtenAddArtengruppe.Size = New System.Drawing.Size(160, 26)
      Me.cmdArtenAddArtengruppe.TabIndex = 2
      Me.cmdArtenAddArtengruppe.Text = "Arten&gruppe"
      '
      'cmdArtenAddSchutzstatus
      '
      Me.cmdArtenAddSchutzstatus.AccessibleDescription = "Öffnet die Auswahl der Schutzstatus."
      Me.cmdArtenAddSchutzstatus.AccessibleName = "Schutzstatus hinzufügen"
      Me.cmdArtenAddSchutzstatus.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.cmdArtenAddSchutzstatus.Location = New System.Drawing.Point(354, 93)
      Me.cmdArtenAddSchutzstatus.Name = "cmdArtenAddSchutzstatus"
      Me.cmdArtenAddSchutzstatus.Size = New System.Drawing.Size(160, 26)
      Me.cmdArtenAddSchutzstatus.TabIndex = 3
      Me.cmdArtenAddSchutzstatus.Text = "&Schutzstatus"
      '
      'cmdArtenAddStoerungsempfindliche
      '
      Me.cmdArtenAddStoerungsempfindliche.AccessibleDescription = "Nimmt die störungsempfindlichen Arten als Filterelement auf."
      Me.cmdArtenAddStoerungsempfindliche.AccessibleName = "Störungsempfindliche Arten hinzufügen"
      Me.cmdArtenAddStoerungsempfindliche.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
      Me.cmdArtenAddStoerungsempfindliche.Location = New System.Drawing.Point(518, 93)
      Me.cmdArtenAddStoerungsempfindliche.Name = "cmdArtenAddStoerungsempfindliche"
      Me.cmdArtenAddStoerungsempfindliche.Size = New System.Drawing.Size(160, 26)
      Me.cmdArtenAddStoerungsempfindliche.TabIndex = 4
      Me.cmdArtenAddStoerungsempfindliche.Text = "S&törungsempfindliche"
      '
      'lstArten
      '
      Me.lstArten.AccessibleDescription = "Arten, Artengruppen und Schutzstatus, nach denen gefiltert wird."
      Me.lstArten.AccessibleName = "Filterelemente"
      Me.lstArten.AccessibleRole = System.Windows.Forms.AccessibleRole.List
      Me.lstArten.Location = New System.Drawing.Point(26, 178)
      Me.lstArten.Name = "lstArten"
      Me.lstArten.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
      Me.lstArten.Size = New System.Drawing.Size(714, 231)
      Me.lstArten.TabIndex = 7
      '
      'rootArtenauswahl
      '
      Me.rootArtenauswahl.GroupBordersVisible = False
      Me.rootArtenauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFiltermodus, Me.grpHinzufuegen, Me.grpFilterelemente})
      Me.rootArtenauswahl.Name = "rootArtenauswahl"
      Me.rootArtenauswahl.Size = New System.Drawing.Size(766, 433)
      Me.rootArtenauswahl.TextVisible = False
      '
      'grpFiltermodus
      '
      Me.grpFiltermodus.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArtenModus})
      Me.grpFiltermodus.Location = New System.Drawing.Point(0, 0)
      Me.grpFiltermodus.Name = "grpFiltermodus"
      Me.grpFiltermodus.Size = New System.Drawing.Size(746, 55)
      Me.grpFiltermodus.Text = "Filtermodus"
      '
      'itemArtenModus
      '
      Me.itemArtenModus.Control = Me.cboArtenModus
      Me.itemArtenModus.Location = New System.Drawing.Point(0, 0)
      Me.itemArtenModus.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemArtenModus.MinSize = New System.Drawing.Size(54, 25)
      Me.itemArtenModus.Name = "itemArtenModus"
      Me.itemArtenModus.Size = New System.Drawing.Size(722, 25)
      Me.itemArtenModus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemArtenModus.Text = "&Filtermodus"
      '
      'grpHinzufuegen
      '
      Me.grpHinzufuegen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAddArt, Me.itemAddArtengruppe, Me.itemAddSchutzstatus, Me.itemAddStoerungsempfindliche, Me.leerHinzufuegen})
      Me.grpHinzufuegen.Location = New System.Drawing.Point(0, 55)
      Me.grpHinzufuegen.Name = "grpHinzufuegen"
      Me.grpHinzufuegen.Size = New System.Drawing.Size(746, 55)
      Me.grpHinzufuegen.Text = "Hinzufügen"
      '
      'itemAddArt
      '
      Me.itemAddArt.Control = Me.cmdArtenAddArt
      Me.itemAddArt.Location = New System.Drawing.Point(0, 0)
      Me.itemAddArt.MaxSize = New System.Drawing.Size(164, 30)
      Me.itemAddArt.MinSize = New System.Drawing.Size(164, 30)
      Me.itemAddArt.Name = "itemAddArt"
      Me.itemAddArt.Size = New System.Drawing.Size(164, 30)
      Me.itemAddArt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAddArt.TextVisible = False
      '
      'itemAddArtengruppe
      '
      Me.itemAddArtengruppe.Control = Me.cmdArtenAddArtengruppe
      Me.itemAddArtengruppe.Location = New System.Drawing.Point(164, 0)
      Me.itemAddArtengruppe.MaxSize = New System.Drawing.Size(164, 30)
      Me.itemAddArtengruppe.MinSize = New System.Drawing.Size(164, 30)
      Me.itemAddArtengruppe.Name = "itemAddArtengruppe"
      Me.itemAddArtengruppe.Size = New System.Drawing.Size(164, 30)
      Me.itemAddArtengruppe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAddArtengruppe.TextVisible = False
      '
      'itemAddSchutzstatus
      '
      Me.itemAddSchutzstatus.Control = Me.cmdArtenAddSchutzstatus
      Me.itemAddSchutzstatus.Location = New System.Drawing.Point(328, 0)
      Me.itemAddSchutzstatus.MaxSize = New System.Drawing.Size(164, 30)
      Me.itemAddSchutzstatus.MinSize = New System.Drawing.Size(164, 30)
      Me.itemAddSchutzstatus.Name = "itemAddSchutzstatus"
      Me.itemAddSchutzstatus.Size = New System.Drawing.Size(164, 30)
      Me.itemAddSchutzstatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAddSchutzstatus.TextVisible = False
      '
      'itemAddStoerungsempfindliche
      '
      Me.itemAddStoerungsempfindliche.Control = Me.cmdArtenAddStoerungsempfindliche
      Me.itemAddStoerungsempfindliche.Location = New System.Drawing.Point(492, 0)
      Me.itemAddStoerungsempfindliche.MaxSize = New System.Drawing.Size(164, 30)
      Me.itemAddStoerungsempfindliche.MinSize = New System.Drawing.Size(164, 30)
      Me.itemAddStoerungsempfindliche.Name = "itemAddStoerungsempfindliche"
      Me.itemAddStoerungsempfindliche.Size = New System.Drawing.Size(164, 30)
      Me.itemAddStoerungsempfindliche.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAddStoerungsempfindliche.TextVisible = False
      '
      'leerHinzufuegen
      '
      Me.leerHinzufuegen.AllowHotTrack = False
      Me.leerHinzufuegen.Location = New System.Drawing.Point(656, 0)
      Me.leerHinzufuegen.MaxSize = New System.Drawing.Size(0, 30)
      Me.leerHinzufuegen.MinSize = New System.Drawing.Size(10, 30)
      Me.leerHinzufuegen.Name = "leerHinzufuegen"
      Me.leerHinzufuegen.Size = New System.Drawing.Size(66, 30)
      Me.leerHinzufuegen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      '
      'grpFilterelemente
      '
      Me.grpFilterelemente.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemArtenListe})
      Me.grpFilterelemente.Location = New System.Drawing.Point(0, 110)
      Me.grpFilterelemente.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
      Me.grpFilterelemente.Name = "grpFilterelemente"
      Me.grpFilterelemente.Size = New System.Drawing.Size(746, 303)
      Me.grpFilterelemente.Text = "Filterelemente"
      '
      'itemArtenListe
      '
      Me.itemArtenListe.Control = Me.lstArten
      Me.itemArtenListe.Location = New System.Drawing.Point(0, 0)
      Me.itemArtenListe.Name = "itemArtenListe"
      Me.itemArtenListe.Size = New System.Drawing.Size(722, 235)
      Me.itemArtenListe.TextVisible = False
      '
      'Page_Eigenschaften
      '
      Me.Page_Eigenschaften.Controls.Add(Me.lcEigenschaften)
      Me.Page_Eigenschaften.DescriptionText = "Legen Sie weitere Herausgabeoptionen fest."
      Me.Page_Eigenschaften.Name = "Page_Eigenschaften"
      Me.Page_Eigenschaften.Size = New System.Drawing.Size(766, 433)
      Me.Page_Eigenschaften.Text = "Herausgabeoptionen festlegen"
      '
      'lcEigenschaften
      '
      Me.lcEigenschaften.Controls.Add(Me.cboMinTolerance)
      Me.lcEigenschaften.Controls.Add(Me.txtStartJahr)
      Me.lcEigenschaften.Controls.Add(Me.txtEndJahr)
      Me.lcEigenschaften.Controls.Add(Me.chkHerausgabe)
      Me.lcEigenschaften.Controls.Add(Me.chkVerwendung_KeineHerausgabe)
      Me.lcEigenschaften.Controls.Add(Me.chkVerwendung_Reduziert)
      Me.lcEigenschaften.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcEigenschaften.Location = New System.Drawing.Point(0, 0)
      Me.lcEigenschaften.Name = "lcEigenschaften"
      Me.lcEigenschaften.Root = Me.rootEigenschaften
      Me.lcEigenschaften.Size = New System.Drawing.Size(766, 433)
      Me.lcEigenschaften.TabIndex = 0
      Me.lcEigenschaften.Text = "lcEigenschaften"
      '
      'cboMinTolerance
      '
      Me.cboMinTolerance.AccessibleDescription = "Beobachtungen mit gröberer Toleranz werden nicht herausgegeben."
      Me.cboMinTolerance.AccessibleName = "Mindesttoleranz"
      Me.cboMinTolerance.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboMinTolerance.Location = New System.Drawing.Point(139, 38)
      Me.cboMinTolerance.Name = "cboMinTolerance"
      Me.cboMinTolerance.SelectOnFocus = True
      Me.cboMinTolerance.Size = New System.Drawing.Size(601, 21)
      Me.cboMinTolerance.TabIndex = 0
      '
      'txtStartJahr
      '
      Me.txtStartJahr.AccessibleDescription = "Erstes Jahr, aus dem Beobachtungen herausgegeben werden."
      Me.txtStartJahr.AccessibleName = "Startjahr"
      Me.txtStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtStartJahr.AllowedChars = "0123456789"
      Me.txtStartJahr.Location = New System.Drawing.Point(139, 63)
      Me.txtStartJahr.MaxLength = 4
      Me.txtStartJahr.Name = "txtStartJahr"
      Me.txtStartJahr.SelectOnFocus = True
      Me.txtStartJahr.Size = New System.Drawing.Size(601, 21)
      Me.txtStartJahr.TabIndex = 1
      Me.txtStartJahr.Value = ""
      '
      'txtEndJahr
      '
      Me.txtEndJahr.AccessibleDescription = "Letztes Jahr, aus dem Beobachtungen herausgegeben werden."
      Me.txtEndJahr.AccessibleName = "Endjahr"
      Me.txtEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtEndJahr.AllowedChars = "0123456789"
      Me.txtEndJahr.Location = New System.Drawing.Point(139, 88)
      Me.txtEndJahr.MaxLength = 4
      Me.txtEndJahr.Name = "txtEndJahr"
      Me.txtEndJahr.SelectOnFocus = True
      Me.txtEndJahr.Size = New System.Drawing.Size(601, 21)
      Me.txtEndJahr.TabIndex = 2
      Me.txtEndJahr.Value = ""
      '
      'chkHerausgabe
      '
      Me.chkHerausgabe.AccessibleDescription = "Die an der Beobachtung hinterlegte Herausgabegenauigkeit wird angewendet."
      Me.chkHerausgabe.AccessibleName = "Herausgabegenauigkeit beachten"
      Me.chkHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
      Me.chkHerausgabe.Location = New System.Drawing.Point(26, 143)
      Me.chkHerausgabe.Name = "chkHerausgabe"
      Me.chkHerausgabe.Properties.Caption = "&Herausgabegenauigkeit beachten"
      Me.chkHerausgabe.Size = New System.Drawing.Size(714, 20)
      Me.chkHerausgabe.StyleController = Me.lcEigenschaften
      Me.chkHerausgabe.TabIndex = 3
      '
      'chkVerwendung_KeineHerausgabe
      '
      Me.chkVerwendung_KeineHerausgabe.AccessibleDescription = "Beobachtungen mit der Verwendung ""keine Herausgabe"" bleiben außen vor."
      Me.chkVerwendung_KeineHerausgabe.AccessibleName = "Verwendung beachten: keine Herausgabe"
      Me.chkVerwendung_KeineHerausgabe.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
      Me.chkVerwendung_KeineHerausgabe.Location = New System.Drawing.Point(26, 168)
      Me.chkVerwendung_KeineHerausgabe.Name = "chkVerwendung_KeineHerausgabe"
      Me.chkVerwendung_KeineHerausgabe.Properties.Caption = "&Verwendung beachten (keine Herausgabe)"
      Me.chkVerwendung_KeineHerausgabe.Size = New System.Drawing.Size(714, 20)
      Me.chkVerwendung_KeineHerausgabe.StyleController = Me.lcEigenschaften
      Me.chkVerwendung_KeineHerausgabe.TabIndex = 4
      '
      'chkVerwendung_Reduziert
      '
      Me.chkVerwendung_Reduziert.AccessibleDescription = "Beobachtungen mit der Verwendung ""Herausgabe mit reduzierten Informationen"" werd" & _
   "en entsprechend behandelt."
      Me.chkVerwendung_Reduziert.AccessibleName = "Verwendung beachten: reduzierte Informationen"
      Me.chkVerwendung_Reduziert.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
      Me.chkVerwendung_Reduziert.Location = New System.Drawing.Point(26, 193)
      Me.chkVerwendung_Reduziert.Name = "chkVerwendung_Reduziert"
      Me.chkVerwendung_Reduziert.Properties.Caption = "Verwendung beachten (Herausgabe mit &reduzierten Informationen)"
      Me.chkVerwendung_Reduziert.Size = New System.Drawing.Size(714, 20)
      Me.chkVerwendung_Reduziert.StyleController = Me.lcEigenschaften
      Me.chkVerwendung_Reduziert.TabIndex = 5
      '
      'rootEigenschaften
      '
      Me.rootEigenschaften.GroupBordersVisible = False
      Me.rootEigenschaften.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpWeitereFilter, Me.grpWeitereHerausgabe})
      Me.rootEigenschaften.Name = "rootEigenschaften"
      Me.rootEigenschaften.Size = New System.Drawing.Size(766, 433)
      Me.rootEigenschaften.TextVisible = False
      '
      'grpWeitereFilter
      '
      Me.grpWeitereFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMinTolerance, Me.itemStartJahr, Me.itemEndJahr})
      Me.grpWeitereFilter.Location = New System.Drawing.Point(0, 0)
      Me.grpWeitereFilter.Name = "grpWeitereFilter"
      Me.grpWeitereFilter.Size = New System.Drawing.Size(746, 105)
      Me.grpWeitereFilter.Text = "Weitere Filteroptionen"
      '
      'itemMinTolerance
      '
      Me.itemMinTolerance.Control = Me.cboMinTolerance
      Me.itemMinTolerance.Location = New System.Drawing.Point(0, 0)
      Me.itemMinTolerance.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemMinTolerance.MinSize = New System.Drawing.Size(54, 25)
      Me.itemMinTolerance.Name = "itemMinTolerance"
      Me.itemMinTolerance.Size = New System.Drawing.Size(722, 25)
      Me.itemMinTolerance.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemMinTolerance.Text = "&Mindesttoleranz"
      '
      'itemStartJahr
      '
      Me.itemStartJahr.Control = Me.txtStartJahr
      Me.itemStartJahr.Location = New System.Drawing.Point(0, 25)
      Me.itemStartJahr.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemStartJahr.MinSize = New System.Drawing.Size(54, 25)
      Me.itemStartJahr.Name = "itemStartJahr"
      Me.itemStartJahr.Size = New System.Drawing.Size(722, 25)
      Me.itemStartJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemStartJahr.Text = "&Startjahr"
      '
      'itemEndJahr
      '
      Me.itemEndJahr.Control = Me.txtEndJahr
      Me.itemEndJahr.Location = New System.Drawing.Point(0, 50)
      Me.itemEndJahr.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemEndJahr.MinSize = New System.Drawing.Size(54, 25)
      Me.itemEndJahr.Name = "itemEndJahr"
      Me.itemEndJahr.Size = New System.Drawing.Size(722, 25)
      Me.itemEndJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemEndJahr.Text = "&Endjahr"
      '
      'grpWeitereHerausgabe
      '
      Me.grpWeitereHerausgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemHerausgabe, Me.itemVerwendungKeine, Me.itemVerwendungReduziert, Me.leerEigenschaften})
      Me.grpWeitereHerausgabe.Location = New System.Drawing.Point(0, 105)
      Me.grpWeitereHerausgabe.Name = "grpWeitereHerausgabe"
      Me.grpWeitereHerausgabe.Size = New System.Drawing.Size(746, 308)
      Me.grpWeitereHerausgabe.Text = "Weitere Herausgabeoptionen"
      '
      'itemHerausgabe
      '
      Me.itemHerausgabe.Control = Me.chkHerausgabe
      Me.itemHerausgabe.Location = New System.Drawing.Point(0, 0)
      Me.itemHerausgabe.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemHerausgabe.MinSize = New System.Drawing.Size(54, 25)
      Me.itemHerausgabe.Name = "itemHerausgabe"
      Me.itemHerausgabe.Size = New System.Drawing.Size(722, 25)
      Me.itemHerausgabe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemHerausgabe.TextVisible = False
      '
      'itemVerwendungKeine
      '
      Me.itemVerwendungKeine.Control = Me.chkVerwendung_KeineHerausgabe
      Me.itemVerwendungKeine.Location = New System.Drawing.Point(0, 25)
      Me.itemVerwendungKeine.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemVerwendungKeine.MinSize = New System.Drawing.Size(54, 25)
      Me.itemVerwendungKeine.Name = "itemVerwendungKeine"
      Me.itemVerwendungKeine.Size = New System.Drawing.Size(722, 25)
      Me.itemVerwendungKeine.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemVerwendungKeine.TextVisible = False
      '
      'itemVerwendungReduziert
      '
      Me.itemVerwendungReduziert.Control = Me.chkVerwendung_Reduziert
      Me.itemVerwendungReduziert.Location = New System.Drawing.Point(0, 50)
      Me.itemVerwendungReduziert.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemVerwendungReduziert.MinSize = New System.Drawing.Size(54, 25)
      Me.itemVerwendungReduziert.Name = "itemVerwendungReduziert"
      Me.itemVerwendungReduziert.Size = New System.Drawing.Size(722, 25)
      Me.itemVerwendungReduziert.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemVerwendungReduziert.TextVisible = False
      '
      'leerEigenschaften
      '
      Me.leerEigenschaften.AllowHotTrack = False
      Me.leerEigenschaften.Location = New System.Drawing.Point(0, 75)
      Me.leerEigenschaften.Name = "leerEigenschaften"
      Me.leerEigenschaften.Size = New System.Drawing.Size(722, 195)
      '
      'Page_Ausgabepfad
      '
      Me.Page_Ausgabepfad.Controls.Add(Me.lcAusgabe)
      Me.Page_Ausgabepfad.DescriptionText = "Legen Sie den Ausgabepfad und die Ausgabeformate fest."
      Me.Page_Ausgabepfad.Name = "Page_Ausgabepfad"
      Me.Page_Ausgabepfad.Size = New System.Drawing.Size(766, 433)
      Me.Page_Ausgabepfad.Text = "Ausgabe festlegen"
      '
      'lcAusgabe
      '
      Me.lcAusgabe.Controls.Add(Me.txtAusgabePath)
      Me.lcAusgabe.Controls.Add(Me.cboFormatShapeFile)
      Me.lcAusgabe.Controls.Add(Me.cboFormatMBCS)
      Me.lcAusgabe.Controls.Add(Me.cboEPSGExport)
      Me.lcAusgabe.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcAusgabe.Location = New System.Drawing.Point(0, 0)
      Me.lcAusgabe.Name = "lcAusgabe"
      Me.lcAusgabe.Root = Me.rootAusgabe
      Me.lcAusgabe.Size = New System.Drawing.Size(766, 433)
      Me.lcAusgabe.TabIndex = 0
      Me.lcAusgabe.Text = "lcAusgabe"
      '
      'txtAusgabePath
      '
      Me.txtAusgabePath.AccessibleDescription = "Datei, in die die Herausgabe geschrieben wird."
      Me.txtAusgabePath.AccessibleName = "Ausgabepfad"
      Me.txtAusgabePath.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
      Me.txtAusgabePath.AllowedChars = ""
      Me.txtAusgabePath.ButtonToolTip = "Öffnet die Dateiauswahl."
      Me.txtAusgabePath.Location = New System.Drawing.Point(139, 38)
      Me.txtAusgabePath.MaxLength = 0
      Me.txtAusgabePath.Name = "txtAusgabePath"
      Me.txtAusgabePath.SelectOnFocus = True
      Me.txtAusgabePath.Size = New System.Drawing.Size(601, 21)
      Me.txtAusgabePath.TabIndex = 0
      Me.txtAusgabePath.Value = ""
      '
      'cboFormatShapeFile
      '
      Me.cboFormatShapeFile.AccessibleDescription = "Die Herausgabe enthält eine Shape-Datei."
      Me.cboFormatShapeFile.AccessibleName = "Shape-Datei erstellen"
      Me.cboFormatShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboFormatShapeFile.Location = New System.Drawing.Point(26, 63)
      Me.cboFormatShapeFile.Name = "cboFormatShapeFile"
      Me.cboFormatShapeFile.SelectOnFocus = True
      Me.cboFormatShapeFile.AllowedChars = ""
      Me.cboFormatShapeFile.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
      Me.cboFormatShapeFile.Size = New System.Drawing.Size(714, 20)
      Me.cboFormatShapeFile.TabIndex = 1
      '
      'cboFormatMBCS
      '
      Me.cboFormatMBCS.AccessibleDescription = "Die Herausgabe enthält eine Datei im MultiBaseCS-Austauschformat."
      Me.cboFormatMBCS.AccessibleName = "MultiBaseCS Austauschformat erstellen"
      Me.cboFormatMBCS.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboFormatMBCS.Location = New System.Drawing.Point(26, 88)
      Me.cboFormatMBCS.Name = "cboFormatMBCS"
      Me.cboFormatMBCS.SelectOnFocus = True
      Me.cboFormatMBCS.AllowedChars = ""
      Me.cboFormatMBCS.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
      Me.cboFormatMBCS.Size = New System.Drawing.Size(714, 20)
      Me.cboFormatMBCS.TabIndex = 2
      '
      'cboEPSGExport
      '
      Me.cboEPSGExport.AccessibleDescription = "Referenzsystem, in dem die Koordinaten ausgegeben werden."
      Me.cboEPSGExport.AccessibleName = "Referenzsystem der Ausgabe"
      Me.cboEPSGExport.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
      Me.cboEPSGExport.Location = New System.Drawing.Point(139, 113)
      Me.cboEPSGExport.Name = "cboEPSGExport"
      Me.cboEPSGExport.Size = New System.Drawing.Size(601, 21)
      Me.cboEPSGExport.TabIndex = 3
      '
      'rootAusgabe
      '
      Me.rootAusgabe.GroupBordersVisible = False
      Me.rootAusgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpAusgabe})
      Me.rootAusgabe.Name = "rootAusgabe"
      Me.rootAusgabe.Size = New System.Drawing.Size(766, 433)
      Me.rootAusgabe.TextVisible = False
      '
      'grpAusgabe
      '
      Me.grpAusgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAusgabePath, Me.itemFormatShapeFile, Me.itemFormatMBCS, Me.itemEPSGExport, Me.leerAusgabe})
      Me.grpAusgabe.Location = New System.Drawing.Point(0, 0)
      Me.grpAusgabe.Name = "grpAusgabe"
      Me.grpAusgabe.Size = New System.Drawing.Size(746, 413)
      Me.grpAusgabe.Text = "Ausgabedatei und Formate"
      '
      'itemAusgabePath
      '
      Me.itemAusgabePath.Control = Me.txtAusgabePath
      Me.itemAusgabePath.Location = New System.Drawing.Point(0, 0)
      Me.itemAusgabePath.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemAusgabePath.MinSize = New System.Drawing.Size(54, 25)
      Me.itemAusgabePath.Name = "itemAusgabePath"
      Me.itemAusgabePath.Size = New System.Drawing.Size(722, 25)
      Me.itemAusgabePath.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemAusgabePath.Text = "&Ausgabepfad"
      '
      'itemFormatShapeFile
      '
      Me.itemFormatShapeFile.Control = Me.cboFormatShapeFile
      Me.itemFormatShapeFile.Location = New System.Drawing.Point(0, 25)
      Me.itemFormatShapeFile.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemFormatShapeFile.MinSize = New System.Drawing.Size(54, 25)
      Me.itemFormatShapeFile.Name = "itemFormatShapeFile"
      Me.itemFormatShapeFile.Size = New System.Drawing.Size(722, 25)
      Me.itemFormatShapeFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemFormatShapeFile.Text = "&Shape-Datei erstellen"
      '
      'itemFormatMBCS
      '
      Me.itemFormatMBCS.Control = Me.cboFormatMBCS
      Me.itemFormatMBCS.Location = New System.Drawing.Point(0, 50)
      Me.itemFormatMBCS.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemFormatMBCS.MinSize = New System.Drawing.Size(54, 25)
      Me.itemFormatMBCS.Name = "itemFormatMBCS"
      Me.itemFormatMBCS.Size = New System.Drawing.Size(722, 25)
      Me.itemFormatMBCS.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemFormatMBCS.Text = "&MultiBaseCS Austauschformat erstellen"
      '
      'itemEPSGExport
      '
      Me.itemEPSGExport.Control = Me.cboEPSGExport
      Me.itemEPSGExport.Location = New System.Drawing.Point(0, 75)
      Me.itemEPSGExport.MaxSize = New System.Drawing.Size(0, 25)
      Me.itemEPSGExport.MinSize = New System.Drawing.Size(54, 25)
      Me.itemEPSGExport.Name = "itemEPSGExport"
      Me.itemEPSGExport.Size = New System.Drawing.Size(722, 25)
      Me.itemEPSGExport.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
      Me.itemEPSGExport.Text = "&Referenzsystem"
      '
      'leerAusgabe
      '
      Me.leerAusgabe.AllowHotTrack = False
      Me.leerAusgabe.Location = New System.Drawing.Point(0, 100)
      Me.leerAusgabe.Name = "leerAusgabe"
      Me.leerAusgabe.Size = New System.Drawing.Size(722, 275)
      '
      'Page_Zusammenfassung
      '
      Me.Page_Zusammenfassung.Controls.Add(Me.lcZusammenfassung)
      Me.Page_Zusammenfassung.DescriptionText = "Überprüfen Sie die Ausgabeparameter und starten Sie die Herausgabe."
      Me.Page_Zusammenfassung.Name = "Page_Zusammenfassung"
      Me.Page_Zusammenfassung.Size = New System.Drawing.Size(766, 433)
      Me.Page_Zusammenfassung.Text = "Herausgabe starten"
      '
      'lcZusammenfassung
      '
      Me.lcZusammenfassung.Controls.Add(Me.ListInfo)
      Me.lcZusammenfassung.Dock = System.Windows.Forms.DockStyle.Fill
      Me.lcZusammenfassung.Location = New System.Drawing.Point(0, 0)
      Me.lcZusammenfassung.Name = "lcZusammenfassung"
      Me.lcZusammenfassung.Root = Me.rootZusammenfassung
      Me.lcZusammenfassung.Size = New System.Drawing.Size(766, 433)
      Me.lcZusammenfassung.TabIndex = 0
      Me.lcZusammenfassung.Text = "lcZusammenfassung"
      '
      'ListInfo
      '
      Me.ListInfo.AccessibleDescription = "Übersicht über alle gewählten Ausgabeparameter."
      Me.ListInfo.AccessibleName = "Zusammenfassung"
      Me.ListInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
      Me.ListInfo.Location = New System.Drawing.Point(26, 38)
      Me.ListInfo.Name = "ListInfo"
      Me.ListInfo.Size = New System.Drawing.Size(714, 371)
      Me.ListInfo.TabIndex = 0
      '
      'rootZusammenfassung
      '
      Me.rootZusammenfassung.GroupBordersVisible = False
      Me.rootZusammenfassung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZusammenfassung})
      Me.rootZusammenfassung.Name = "rootZusammenfassung"
      Me.rootZusammenfassung.Size = New System.Drawing.Size(766, 433)
      Me.rootZusammenfassung.TextVisible = False
      '
      'grpZusammenfassung
      '
      Me.grpZusammenfassung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemListInfo})
      Me.grpZusammenfassung.Location = New System.Drawing.Point(0, 0)
      Me.grpZusammenfassung.Name = "grpZusammenfassung"
      Me.grpZusammenfassung.Size = New System.Drawing.Size(746, 413)
      Me.grpZusammenfassung.Text = "Zusammenfassung"
      '
      'itemListInfo
      '
      Me.itemListInfo.Control = Me.ListInfo
      Me.itemListInfo.Location = New System.Drawing.Point(0, 0)
      Me.itemListInfo.Name = "itemListInfo"
      Me.itemListInfo.Size = New System.Drawing.Size(722, 375)
      Me.itemListInfo.TextVisible = False
      '
      'frmAssiHerausgabe
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(800, 600)
      Me.Controls.Add(Me.Wizzard)
      Me.IconOptions.ShowIcon = False
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmAssiHerausgabe"
      Me.ShowInTaskbar = False
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Herausgabeassistent"
      CType(Me.Wizzard, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Wizzard.ResumeLayout(False)
      Me.Page_Modus.ResumeLayout(False)
      CType(Me.lcModus, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcModus.ResumeLayout(False)
      CType(Me.cboModus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txtModusInfo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootModus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpModus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemModus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemModusInfo, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_MTB.ResumeLayout(False)
      CType(Me.lcMTB, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcMTB.ResumeLayout(False)
      CType(Me.txtMTB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cboMTBQ, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootMTB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpMTBAdd, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemMTB, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemMTBQ, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemMTBAdd, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerMTBAdd, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpMTBListe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemMTBListe, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Geometriequelle.ResumeLayout(False)
      CType(Me.lcGeoQuelle, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcGeoQuelle.ResumeLayout(False)
      CType(Me.optRaeumlicherFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.optShapeFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootGeoQuelle, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpGeoQuelle, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemRaeumlicherFilter, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemShapeFileOption, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerGeoQuelle, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Shape_Datei.ResumeLayout(False)
      CType(Me.lcShapeDatei, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcShapeDatei.ResumeLayout(False)
      CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.optAllShapes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.optSingleShapes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootShapeDatei, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpShapeDatei, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemShapeFilePfad, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemEPSGFilter, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpPolygonauswahl, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAllShapes, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemSingleShapes, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerPolygonauswahl, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Shape_Feld_Wert.ResumeLayout(False)
      CType(Me.lcFeldWert, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcFeldWert.ResumeLayout(False)
      CType(Me.cboShapeField, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.cboShapeValue, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootFeldWert, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpFeldWert, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemShapeValue, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerFeldWert, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_RaemlicherFilter.ResumeLayout(False)
      CType(Me.lcRaeumlich, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcRaeumlich.ResumeLayout(False)
      CType(Me.txtSpatialQuery.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootRaeumlich, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpRaeumlich, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemSpatialQuery, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerRaeumlich, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Puffer.ResumeLayout(False)
      CType(Me.lcPuffer, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcPuffer.ResumeLayout(False)
      CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootPuffer, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpPuffer, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAddBuffer, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerPuffer, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Artenauswahl.ResumeLayout(False)
      CType(Me.lcArtenauswahl, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcArtenauswahl.ResumeLayout(False)
      CType(Me.cboArtenModus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootArtenauswahl, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpFiltermodus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemArtenModus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpHinzufuegen, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAddArt, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAddArtengruppe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAddSchutzstatus, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAddStoerungsempfindliche, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerHinzufuegen, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpFilterelemente, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemArtenListe, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Eigenschaften.ResumeLayout(False)
      CType(Me.lcEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcEigenschaften.ResumeLayout(False)
      CType(Me.cboMinTolerance, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txtStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.txtEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.chkHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.chkVerwendung_KeineHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.chkVerwendung_Reduziert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpWeitereFilter, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemMinTolerance, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpWeitereHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemVerwendungKeine, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemVerwendungReduziert, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerEigenschaften, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Ausgabepfad.ResumeLayout(False)
      CType(Me.lcAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcAusgabe.ResumeLayout(False)
      CType(Me.txtAusgabePath, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.rootAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemAusgabePath, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemFormatShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemFormatMBCS, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemEPSGExport, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.leerAusgabe, System.ComponentModel.ISupportInitialize).EndInit()
      Me.Page_Zusammenfassung.ResumeLayout(False)
      CType(Me.lcZusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
      Me.lcZusammenfassung.ResumeLayout(False)
      CType(Me.rootZusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpZusammenfassung, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.itemListInfo, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub

End Class
End Namespace
