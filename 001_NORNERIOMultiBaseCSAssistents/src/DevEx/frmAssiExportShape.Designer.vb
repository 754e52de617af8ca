Namespace DevEx
Partial Class frmAssiExportShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    '''<summary>
    ''' Codierung und Layout der Komponente. Nicht mit dem Codeeditor ändern.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_DataFilter = New DevExpress.XtraWizard.WizardPage()
        Me.lcDataFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtWinterStart = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboBeringung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboWiederfund = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootDataFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpWinterquartier = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemZeitraumModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWinterStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWinterEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpZeitraumDaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeringung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWiederfund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDataFilter = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_ShapeFile = New DevExpress.XtraWizard.WizardPage()
        Me.lcShapeFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        Me.txtLayerName = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkAddWorkerItems = New DevExpress.XtraEditors.CheckEdit()
        Me.rootShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLayerName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddWorkerItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerShapeFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Referenzsystem = New DevExpress.XtraWizard.WizardPage()
        Me.lcReferenzsystem = New DevExpress.XtraLayout.LayoutControl()
        Me.cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.rootReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerReferenzsystem = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Properties_Transponierte_Orte = New DevExpress.XtraWizard.WizardPage()
        Me.lcTransponiert = New DevExpress.XtraLayout.LayoutControl()
        Me.txtJahrVon = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtJahrBis = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootTransponiert = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpTransponiert = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemJahrVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahrBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerTransponiert = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Elementauswahl = New DevExpress.XtraWizard.WizardPage()
        Me.lcElementauswahl = New DevExpress.XtraLayout.LayoutControl()
        Me.TreeListView = New DevExpress.XtraTreeList.TreeList()
        Me.txtStandardFields = New DevExpress.XtraEditors.MemoEdit()
        Me.rootElementauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenfelder = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTreeListView = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStandardFields = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Properties_BatBase = New DevExpress.XtraWizard.WizardPage()
        Me.lcBatBase = New DevExpress.XtraLayout.LayoutControl()
        Me.chkBatBase_Zentralpunkt = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBatBase_ZentralX = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBatBase_ZentralY = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtBatBase_Exportmodus = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkBatBase_UseAllDataFromRingnummer = New DevExpress.XtraEditors.CheckEdit()
        Me.txtBatBase_OrtstypAggregieren = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.rootBatBase = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZentralpunkt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBatBaseZentralpunkt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBatBaseZentralX = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBatBaseZentralY = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpBatBaseOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBatBaseExportmodus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBatBaseUseAllData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBatBaseOrtstyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerBatBase = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Properties_Herausgabe = New DevExpress.XtraWizard.WizardPage()
        Me.lcHerausgabe = New DevExpress.XtraLayout.LayoutControl()
        Me.chkUseVerwendung = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUseHerausgabe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExportBehoerdenintern = New DevExpress.XtraEditors.CheckEdit()
        Me.rootHerausgabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpHerausgabe = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUseVerwendung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseHerausgabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemExportBehoerdenintern = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerHerausgabe = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Properties_Verbreitungsgebiet = New DevExpress.XtraWizard.WizardPage()
        Me.lcVerbreitung = New DevExpress.XtraLayout.LayoutControl()
        Me.cboBuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootVerbreitung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpVerbreitung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBuffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerVerbreitung = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Raster = New DevExpress.XtraWizard.WizardPage()
        Me.lcRaster = New DevExpress.XtraLayout.LayoutControl()
        Me.cboRaster_Raster = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboRasterGenauigkeit_Raster = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cboRasterModus_Raster = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootRaster = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRasterauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRasterRaster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRasterGenauigkeit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRasterModus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerRaster = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Raster_Beobachtungen = New DevExpress.XtraWizard.WizardPage()
        Me.lcRasterBeobachtungen = New DevExpress.XtraLayout.LayoutControl()
        Me.cboRasterGenauigkeit_Beobachtungen = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.opt_LowToleranz_NoExport = New DevExpress.XtraEditors.CheckEdit()
        Me.opt_LowToleranz_UseBeobachtung = New DevExpress.XtraEditors.CheckEdit()
        Me.opt_LowToleranz_UseRasterGenauigkeit = New DevExpress.XtraEditors.CheckEdit()
        Me.rootRasterBeobachtungen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRasterungBeobachtungen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRasterGenauigkeitBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpLowToleranz = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLowToleranzNoExport = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLowToleranzUseBeobachtung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLowToleranzUseRaster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerRasterBeobachtungen = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Samson = New DevExpress.XtraWizard.WizardPage()
        Me.lcSamson = New DevExpress.XtraLayout.LayoutControl()
        Me.txtJahrSamson = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.chkSamsonUseBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSamsonUseBewertungen = New DevExpress.XtraEditors.CheckEdit()
        Me.rootSamson = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSamson = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemJahrSamson = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSamsonBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSamsonBewertungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerSamson = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataFilter.SuspendLayout()
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDataFilter.SuspendLayout()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWinterquartier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraumDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.lcShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcShapeFile.SuspendLayout()
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddWorkerItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddWorkerItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Referenzsystem.SuspendLayout()
        CType(Me.lcReferenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcReferenzsystem.SuspendLayout()
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootReferenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpReferenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerReferenzsystem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Transponierte_Orte.SuspendLayout()
        CType(Me.lcTransponiert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcTransponiert.SuspendLayout()
        CType(Me.txtJahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootTransponiert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTransponiert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerTransponiert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Elementauswahl.SuspendLayout()
        CType(Me.lcElementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcElementauswahl.SuspendLayout()
        CType(Me.txtStandardFields.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootElementauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenfelder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeListView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTreeListView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStandardFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_BatBase.SuspendLayout()
        CType(Me.lcBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcBatBase.SuspendLayout()
        CType(Me.chkBatBase_Zentralpunkt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatBase_ZentralX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatBase_ZentralY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatBase_Exportmodus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatBase_UseAllDataFromRingnummer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatBase_OrtstypAggregieren, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZentralpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBatBaseZentralpunkt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBatBaseZentralX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBatBaseZentralY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBatBaseOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBatBaseExportmodus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBatBaseUseAllData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBatBaseOrtstyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Herausgabe.SuspendLayout()
        CType(Me.lcHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcHerausgabe.SuspendLayout()
        CType(Me.chkUseVerwendung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseHerausgabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseVerwendung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerHerausgabe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Properties_Verbreitungsgebiet.SuspendLayout()
        CType(Me.lcVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcVerbreitung.SuspendLayout()
        CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerVerbreitung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Raster.SuspendLayout()
        CType(Me.lcRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcRaster.SuspendLayout()
        CType(Me.cboRaster_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRasterGenauigkeit_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRasterModus_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRasterauswahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterGenauigkeit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Raster_Beobachtungen.SuspendLayout()
        CType(Me.lcRasterBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcRasterBeobachtungen.SuspendLayout()
        CType(Me.cboRasterGenauigkeit_Beobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opt_LowToleranz_NoExport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opt_LowToleranz_UseBeobachtung.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.opt_LowToleranz_UseRasterGenauigkeit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootRasterBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRasterungBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterGenauigkeitBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLowToleranz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLowToleranzNoExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLowToleranzUseBeobachtung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLowToleranzUseRaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerRasterBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Samson.SuspendLayout()
        CType(Me.lcSamson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcSamson.SuspendLayout()
        CType(Me.txtJahrSamson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSamsonUseBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSamsonUseBewertungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootSamson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSamson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrSamson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSamsonBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSamsonBewertungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerSamson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_DataFilter)
        Me.WizardControl.Controls.Add(Me.Page_ShapeFile)
        Me.WizardControl.Controls.Add(Me.Page_Referenzsystem)
        Me.WizardControl.Controls.Add(Me.Page_Properties_Transponierte_Orte)
        Me.WizardControl.Controls.Add(Me.Page_Elementauswahl)
        Me.WizardControl.Controls.Add(Me.Page_Properties_BatBase)
        Me.WizardControl.Controls.Add(Me.Page_Properties_Herausgabe)
        Me.WizardControl.Controls.Add(Me.Page_Properties_Verbreitungsgebiet)
        Me.WizardControl.Controls.Add(Me.Page_Raster)
        Me.WizardControl.Controls.Add(Me.Page_Raster_Beobachtungen)
        Me.WizardControl.Controls.Add(Me.Page_Samson)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_DataFilter, Me.Page_ShapeFile, Me.Page_Referenzsystem, Me.Page_Properties_Transponierte_Orte, Me.Page_Elementauswahl, Me.Page_Properties_BatBase, Me.Page_Properties_Herausgabe, Me.Page_Properties_Verbreitungsgebiet, Me.Page_Raster, Me.Page_Raster_Beobachtungen, Me.Page_Samson})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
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
        Me.optDataBase.Properties.Caption = "&Gesamte Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(616, 20)
        Me.optDataBase.StyleController = Me.lcDatasource
        Me.optDataBase.TabIndex = 1
        '
        'rootDatasource
        '
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(666, 353)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.leerDatasource})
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
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 50)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(622, 258)
        '
        'Page_DataFilter
        '
        Me.Page_DataFilter.Controls.Add(Me.lcDataFilter)
        Me.Page_DataFilter.DescriptionText = "Legen Sie den Zeitraum für die zu exportierenden Daten fest."
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(666, 353)
        Me.Page_DataFilter.Text = "Zeitraum festlegen"
        '
        'lcDataFilter
        '
        Me.lcDataFilter.Controls.Add(Me.cboZeitraumModus)
        Me.lcDataFilter.Controls.Add(Me.txtWinterStart)
        Me.lcDataFilter.Controls.Add(Me.txtWinterEnde)
        Me.lcDataFilter.Controls.Add(Me.cboBeringung)
        Me.lcDataFilter.Controls.Add(Me.cboWiederfund)
        Me.lcDataFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDataFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcDataFilter.Name = "lcDataFilter"
        Me.lcDataFilter.Root = Me.rootDataFilter
        Me.lcDataFilter.Size = New System.Drawing.Size(666, 353)
        Me.lcDataFilter.TabIndex = 0
        Me.lcDataFilter.Text = "lcDataFilter"
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AccessibleDescription = "Art des Zeitraums für das Winterquartier."
        Me.cboZeitraumModus.AccessibleName = "Modus"
        Me.cboZeitraumModus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboZeitraumModus.IsButtonVisible = False
        Me.cboZeitraumModus.Location = New System.Drawing.Point(204, 45)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.Size = New System.Drawing.Size(438, 21)
        Me.cboZeitraumModus.TabIndex = 0
        Me.cboZeitraumModus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboZeitraumModus.Value = ""
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AccessibleDescription = "Beginn des Winterquartieres."
        Me.txtWinterStart.AccessibleName = "Winterquartier Start"
        Me.txtWinterStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterStart.IsButtonVisible = False
        Me.txtWinterStart.Location = New System.Drawing.Point(204, 70)
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.Size = New System.Drawing.Size(438, 21)
        Me.txtWinterStart.TabIndex = 1
        Me.txtWinterStart.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtWinterStart.Value = ""
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AccessibleDescription = "Ende des Winterquartieres."
        Me.txtWinterEnde.AccessibleName = "Winterquartier Ende"
        Me.txtWinterEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterEnde.IsButtonVisible = False
        Me.txtWinterEnde.Location = New System.Drawing.Point(204, 95)
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.Size = New System.Drawing.Size(438, 21)
        Me.txtWinterEnde.TabIndex = 2
        Me.txtWinterEnde.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtWinterEnde.Value = ""
        '
        'cboBeringung
        '
        Me.cboBeringung.AccessibleDescription = "Zeitraum für die Beringungsdaten."
        Me.cboBeringung.AccessibleName = "Beringung"
        Me.cboBeringung.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBeringung.IsButtonVisible = False
        Me.cboBeringung.Location = New System.Drawing.Point(204, 145)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.Size = New System.Drawing.Size(438, 21)
        Me.cboBeringung.TabIndex = 3
        Me.cboBeringung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboBeringung.Value = ""
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AccessibleDescription = "Zeitraum für die Wiederfunddaten."
        Me.cboWiederfund.AccessibleName = "Wiederfund"
        Me.cboWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboWiederfund.IsButtonVisible = False
        Me.cboWiederfund.Location = New System.Drawing.Point(204, 170)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.Size = New System.Drawing.Size(438, 21)
        Me.cboWiederfund.TabIndex = 4
        Me.cboWiederfund.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboWiederfund.Value = ""
        '
        'rootDataFilter
        '
        Me.rootDataFilter.GroupBordersVisible = False
        Me.rootDataFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpWinterquartier, Me.grpZeitraumDaten})
        Me.rootDataFilter.Name = "rootDataFilter"
        Me.rootDataFilter.Size = New System.Drawing.Size(666, 353)
        Me.rootDataFilter.TextVisible = False
        '
        'grpWinterquartier
        '
        Me.grpWinterquartier.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZeitraumModus, Me.itemWinterStart, Me.itemWinterEnde})
        Me.grpWinterquartier.Location = New System.Drawing.Point(0, 0)
        Me.grpWinterquartier.Name = "grpWinterquartier"
        Me.grpWinterquartier.Size = New System.Drawing.Size(646, 101)
        Me.grpWinterquartier.Text = "Zeitraum des Winterquartiers für Arten"
        '
        'itemZeitraumModus
        '
        Me.itemZeitraumModus.Control = Me.cboZeitraumModus
        Me.itemZeitraumModus.Location = New System.Drawing.Point(0, 0)
        Me.itemZeitraumModus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumModus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumModus.Name = "itemZeitraumModus"
        Me.itemZeitraumModus.Size = New System.Drawing.Size(622, 25)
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
        Me.itemWinterStart.Size = New System.Drawing.Size(622, 25)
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
        Me.itemWinterEnde.Size = New System.Drawing.Size(622, 25)
        Me.itemWinterEnde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWinterEnde.Text = "Winterquartier &Ende"
        '
        'grpZeitraumDaten
        '
        Me.grpZeitraumDaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeringung, Me.itemWiederfund, Me.leerDataFilter})
        Me.grpZeitraumDaten.Location = New System.Drawing.Point(0, 101)
        Me.grpZeitraumDaten.Name = "grpZeitraumDaten"
        Me.grpZeitraumDaten.Size = New System.Drawing.Size(646, 232)
        Me.grpZeitraumDaten.Text = "Zeitraum für zu verwendende Daten"
        '
        'itemBeringung
        '
        Me.itemBeringung.Control = Me.cboBeringung
        Me.itemBeringung.Location = New System.Drawing.Point(0, 0)
        Me.itemBeringung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeringung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeringung.Name = "itemBeringung"
        Me.itemBeringung.Size = New System.Drawing.Size(622, 25)
        Me.itemBeringung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeringung.Text = "&Beringung"
        '
        'itemWiederfund
        '
        Me.itemWiederfund.Control = Me.cboWiederfund
        Me.itemWiederfund.Location = New System.Drawing.Point(0, 25)
        Me.itemWiederfund.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWiederfund.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWiederfund.Name = "itemWiederfund"
        Me.itemWiederfund.Size = New System.Drawing.Size(622, 25)
        Me.itemWiederfund.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWiederfund.Text = "&Wiederfund"
        '
        'leerDataFilter
        '
        Me.leerDataFilter.AllowHotTrack = False
        Me.leerDataFilter.Location = New System.Drawing.Point(0, 41)
        Me.leerDataFilter.Name = "leerDataFilter"
        Me.leerDataFilter.Size = New System.Drawing.Size(622, 156)
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.Controls.Add(Me.lcShapeFile)
        Me.Page_ShapeFile.DescriptionText = "Legen Sie den Pfad zur Ausgabedatei fest."
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(666, 353)
        Me.Page_ShapeFile.Text = "Ausgabedatei festlegen"
        '
        'lcShapeFile
        '
        Me.lcShapeFile.Controls.Add(Me.txtShapeFile)
        Me.lcShapeFile.Controls.Add(Me.txtLayerName)
        Me.lcShapeFile.Controls.Add(Me.chkAddWorkerItems)
        Me.lcShapeFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.lcShapeFile.Name = "lcShapeFile"
        Me.lcShapeFile.Root = Me.rootShapeFile
        Me.lcShapeFile.Size = New System.Drawing.Size(666, 353)
        Me.lcShapeFile.TabIndex = 0
        Me.lcShapeFile.Text = "lcShapeFile"
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleDescription = "Datei, in die ausgegeben wird."
        Me.txtShapeFile.AccessibleName = "Ausgabedatei"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.Location = New System.Drawing.Point(139, 38)
        Me.txtShapeFile.MaxLength = 0
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.Size = New System.Drawing.Size(503, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.Value = ""
        '
        'txtLayerName
        '
        Me.txtLayerName.AccessibleDescription = "Name des Layers in der Ausgabedatei."
        Me.txtLayerName.AccessibleName = "Layername"
        Me.txtLayerName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtLayerName.IsButtonVisible = False
        Me.txtLayerName.Location = New System.Drawing.Point(139, 63)
        Me.txtLayerName.Name = "txtLayerName"
        Me.txtLayerName.Size = New System.Drawing.Size(503, 21)
        Me.txtLayerName.TabIndex = 1
        Me.txtLayerName.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtLayerName.Value = ""
        '
        'chkAddWorkerItems
        '
        Me.chkAddWorkerItems.AccessibleDescription = "Führt den Export über den MultiBaseCS Service aus."
        Me.chkAddWorkerItems.AccessibleName = "Export über den MultiBaseCS Service durchführen"
        Me.chkAddWorkerItems.Location = New System.Drawing.Point(26, 88)
        Me.chkAddWorkerItems.Name = "chkAddWorkerItems"
        Me.chkAddWorkerItems.Properties.Caption = "Export über den MultiBaseCS &Service durchführen (Batch Export)"
        Me.chkAddWorkerItems.Size = New System.Drawing.Size(616, 20)
        Me.chkAddWorkerItems.StyleController = Me.lcShapeFile
        Me.chkAddWorkerItems.TabIndex = 2
        '
        'rootShapeFile
        '
        Me.rootShapeFile.GroupBordersVisible = False
        Me.rootShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpShapeFile})
        Me.rootShapeFile.Name = "rootShapeFile"
        Me.rootShapeFile.Size = New System.Drawing.Size(666, 353)
        Me.rootShapeFile.TextVisible = False
        '
        'grpShapeFile
        '
        Me.grpShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFile, Me.itemLayerName, Me.itemAddWorkerItems, Me.leerShapeFile})
        Me.grpShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.grpShapeFile.Name = "grpShapeFile"
        Me.grpShapeFile.Size = New System.Drawing.Size(646, 333)
        Me.grpShapeFile.Text = "Ausgabedatei"
        '
        'itemShapeFile
        '
        Me.itemShapeFile.Control = Me.txtShapeFile
        Me.itemShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.itemShapeFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemShapeFile.MinSize = New System.Drawing.Size(54, 25)
        Me.itemShapeFile.Name = "itemShapeFile"
        Me.itemShapeFile.Size = New System.Drawing.Size(622, 25)
        Me.itemShapeFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeFile.Text = "&Ausgabedatei"
        '
        'itemLayerName
        '
        Me.itemLayerName.Control = Me.txtLayerName
        Me.itemLayerName.Location = New System.Drawing.Point(0, 25)
        Me.itemLayerName.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLayerName.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLayerName.Name = "itemLayerName"
        Me.itemLayerName.Size = New System.Drawing.Size(622, 25)
        Me.itemLayerName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLayerName.Text = "&Layername"
        '
        'itemAddWorkerItems
        '
        Me.itemAddWorkerItems.Control = Me.chkAddWorkerItems
        Me.itemAddWorkerItems.Location = New System.Drawing.Point(0, 50)
        Me.itemAddWorkerItems.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAddWorkerItems.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAddWorkerItems.Name = "itemAddWorkerItems"
        Me.itemAddWorkerItems.Size = New System.Drawing.Size(622, 25)
        Me.itemAddWorkerItems.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAddWorkerItems.TextVisible = False
        '
        'leerShapeFile
        '
        Me.leerShapeFile.AllowHotTrack = False
        Me.leerShapeFile.Location = New System.Drawing.Point(0, 75)
        Me.leerShapeFile.Name = "leerShapeFile"
        Me.leerShapeFile.Size = New System.Drawing.Size(622, 233)
        '
        'Page_Referenzsystem
        '
        Me.Page_Referenzsystem.Controls.Add(Me.lcReferenzsystem)
        Me.Page_Referenzsystem.DescriptionText = "Wählen Sie das Referenzsystem für die Ausgabe."
        Me.Page_Referenzsystem.Name = "Page_Referenzsystem"
        Me.Page_Referenzsystem.Size = New System.Drawing.Size(666, 353)
        Me.Page_Referenzsystem.Text = "Referenzsystem auswählen"
        '
        'lcReferenzsystem
        '
        Me.lcReferenzsystem.Controls.Add(Me.cboEPSG)
        Me.lcReferenzsystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcReferenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.lcReferenzsystem.Name = "lcReferenzsystem"
        Me.lcReferenzsystem.Root = Me.rootReferenzsystem
        Me.lcReferenzsystem.Size = New System.Drawing.Size(666, 353)
        Me.lcReferenzsystem.TabIndex = 0
        Me.lcReferenzsystem.Text = "lcReferenzsystem"
        '
        'cboEPSG
        '
        Me.cboEPSG.AccessibleDescription = "Referenzsystem der ausgegebenen Koordinaten."
        Me.cboEPSG.AccessibleName = "Referenzsystem"
        Me.cboEPSG.Location = New System.Drawing.Point(139, 38)
        Me.cboEPSG.Name = "cboEPSG"
        Me.cboEPSG.Size = New System.Drawing.Size(503, 21)
        Me.cboEPSG.TabIndex = 0
        '
        'rootReferenzsystem
        '
        Me.rootReferenzsystem.GroupBordersVisible = False
        Me.rootReferenzsystem.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpReferenzsystem})
        Me.rootReferenzsystem.Name = "rootReferenzsystem"
        Me.rootReferenzsystem.Size = New System.Drawing.Size(666, 353)
        Me.rootReferenzsystem.TextVisible = False
        '
        'grpReferenzsystem
        '
        Me.grpReferenzsystem.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemEPSG, Me.leerReferenzsystem})
        Me.grpReferenzsystem.Location = New System.Drawing.Point(0, 0)
        Me.grpReferenzsystem.Name = "grpReferenzsystem"
        Me.grpReferenzsystem.Size = New System.Drawing.Size(646, 333)
        Me.grpReferenzsystem.Text = "Referenzsystem"
        '
        'itemEPSG
        '
        Me.itemEPSG.Control = Me.cboEPSG
        Me.itemEPSG.Location = New System.Drawing.Point(0, 0)
        Me.itemEPSG.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEPSG.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEPSG.Name = "itemEPSG"
        Me.itemEPSG.Size = New System.Drawing.Size(622, 25)
        Me.itemEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEPSG.Text = "&Referenzsystem"
        '
        'leerReferenzsystem
        '
        Me.leerReferenzsystem.AllowHotTrack = False
        Me.leerReferenzsystem.Location = New System.Drawing.Point(0, 25)
        Me.leerReferenzsystem.Name = "leerReferenzsystem"
        Me.leerReferenzsystem.Size = New System.Drawing.Size(622, 283)
        '
        'Page_Properties_Transponierte_Orte
        '
        Me.Page_Properties_Transponierte_Orte.Controls.Add(Me.lcTransponiert)
        Me.Page_Properties_Transponierte_Orte.DescriptionText = "Legen Sie den Zeitraum für die transponierte Ausgabe fest."
        Me.Page_Properties_Transponierte_Orte.Name = "Page_Properties_Transponierte_Orte"
        Me.Page_Properties_Transponierte_Orte.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties_Transponierte_Orte.Text = "Transponierte Ausgabe"
        '
        'lcTransponiert
        '
        Me.lcTransponiert.Controls.Add(Me.txtJahrVon)
        Me.lcTransponiert.Controls.Add(Me.txtJahrBis)
        Me.lcTransponiert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcTransponiert.Location = New System.Drawing.Point(0, 0)
        Me.lcTransponiert.Name = "lcTransponiert"
        Me.lcTransponiert.Root = Me.rootTransponiert
        Me.lcTransponiert.Size = New System.Drawing.Size(666, 353)
        Me.lcTransponiert.TabIndex = 0
        Me.lcTransponiert.Text = "lcTransponiert"
        '
        'txtJahrVon
        '
        Me.txtJahrVon.AccessibleDescription = "Erstes Jahr der transponierten Ausgabe."
        Me.txtJahrVon.AccessibleName = "Startjahr"
        Me.txtJahrVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrVon.IsButtonVisible = False
        Me.txtJahrVon.Location = New System.Drawing.Point(139, 38)
        Me.txtJahrVon.Name = "txtJahrVon"
        Me.txtJahrVon.Size = New System.Drawing.Size(503, 21)
        Me.txtJahrVon.TabIndex = 0
        Me.txtJahrVon.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtJahrVon.Value = ""
        '
        'txtJahrBis
        '
        Me.txtJahrBis.AccessibleDescription = "Letztes Jahr der transponierten Ausgabe."
        Me.txtJahrBis.AccessibleName = "Endjahr"
        Me.txtJahrBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrBis.IsButtonVisible = False
        Me.txtJahrBis.Location = New System.Drawing.Point(139, 63)
        Me.txtJahrBis.Name = "txtJahrBis"
        Me.txtJahrBis.Size = New System.Drawing.Size(503, 21)
        Me.txtJahrBis.TabIndex = 1
        Me.txtJahrBis.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtJahrBis.Value = ""
        '
        'rootTransponiert
        '
        Me.rootTransponiert.GroupBordersVisible = False
        Me.rootTransponiert.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpTransponiert})
        Me.rootTransponiert.Name = "rootTransponiert"
        Me.rootTransponiert.Size = New System.Drawing.Size(666, 353)
        Me.rootTransponiert.TextVisible = False
        '
        'grpTransponiert
        '
        Me.grpTransponiert.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJahrVon, Me.itemJahrBis, Me.leerTransponiert})
        Me.grpTransponiert.Location = New System.Drawing.Point(0, 0)
        Me.grpTransponiert.Name = "grpTransponiert"
        Me.grpTransponiert.Size = New System.Drawing.Size(646, 333)
        Me.grpTransponiert.Text = "Zeitraum"
        '
        'itemJahrVon
        '
        Me.itemJahrVon.Control = Me.txtJahrVon
        Me.itemJahrVon.Location = New System.Drawing.Point(0, 0)
        Me.itemJahrVon.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahrVon.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahrVon.Name = "itemJahrVon"
        Me.itemJahrVon.Size = New System.Drawing.Size(622, 25)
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
        Me.itemJahrBis.Size = New System.Drawing.Size(622, 25)
        Me.itemJahrBis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahrBis.Text = "&Endjahr"
        '
        'leerTransponiert
        '
        Me.leerTransponiert.AllowHotTrack = False
        Me.leerTransponiert.Location = New System.Drawing.Point(0, 50)
        Me.leerTransponiert.Name = "leerTransponiert"
        Me.leerTransponiert.Size = New System.Drawing.Size(622, 258)
        '
        'Page_Elementauswahl
        '
        Me.Page_Elementauswahl.Controls.Add(Me.lcElementauswahl)
        Me.Page_Elementauswahl.DescriptionText = "Wählen Sie die Datenfelder für die Ausgabe."
        Me.Page_Elementauswahl.Name = "Page_Elementauswahl"
        Me.Page_Elementauswahl.Size = New System.Drawing.Size(666, 353)
        Me.Page_Elementauswahl.Text = "Datenfelder auswählen"
        '
        'lcElementauswahl
        '
        Me.lcElementauswahl.Controls.Add(Me.TreeListView)
        Me.lcElementauswahl.Controls.Add(Me.txtStandardFields)
        Me.lcElementauswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcElementauswahl.Location = New System.Drawing.Point(0, 0)
        Me.lcElementauswahl.Name = "lcElementauswahl"
        Me.lcElementauswahl.Root = Me.rootElementauswahl
        Me.lcElementauswahl.Size = New System.Drawing.Size(666, 353)
        Me.lcElementauswahl.TabIndex = 0
        Me.lcElementauswahl.Text = "lcElementauswahl"
        '
        'TreeListView
        '
        Me.TreeListView.AccessibleDescription = "Datenfelder, die ausgegeben werden."
        Me.TreeListView.AccessibleName = "Datenfelder"
        Me.TreeListView.Location = New System.Drawing.Point(26, 38)
        Me.TreeListView.Name = "TreeListView"
        Me.TreeListView.OptionsBehavior.AllowIndeterminateCheckState = False
        Me.TreeListView.OptionsBehavior.AllowRecursiveNodeChecking = True
        Me.TreeListView.OptionsBehavior.Editable = True
        Me.TreeListView.OptionsBehavior.EditorShowMode = CType(5, DevExpress.XtraTreeList.TreeListEditorShowMode)
        Me.TreeListView.OptionsCustomization.AllowColumnMoving = False
        Me.TreeListView.OptionsCustomization.AllowColumnResizing = False
        Me.TreeListView.OptionsCustomization.AllowFilter = False
        Me.TreeListView.OptionsCustomization.AllowSort = False
        Me.TreeListView.OptionsMenu.EnableColumnMenu = False
        Me.TreeListView.OptionsMenu.EnableFooterMenu = False
        Me.TreeListView.OptionsMenu.EnableNodeMenu = False
        Me.TreeListView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeListView.OptionsView.AutoWidth = True
        Me.TreeListView.OptionsView.FocusRectStyle = CType(3, DevExpress.XtraTreeList.DrawFocusRectStyle)
        Me.TreeListView.OptionsView.ShowCheckBoxes = True
        Me.TreeListView.OptionsView.ShowHorzLines = False
        Me.TreeListView.OptionsView.ShowIndicator = False
        Me.TreeListView.OptionsView.ShowVertLines = False
        Me.TreeListView.Size = New System.Drawing.Size(616, 195)
        Me.TreeListView.TabIndex = 0
        '
        'txtStandardFields
        '
        Me.txtStandardFields.AccessibleDescription = "Felder, die immer ausgegeben werden."
        Me.txtStandardFields.AccessibleName = "Standardfelder"
        Me.txtStandardFields.Location = New System.Drawing.Point(26, 237)
        Me.txtStandardFields.Name = "txtStandardFields"
        Me.txtStandardFields.Properties.ReadOnly = True
        Me.txtStandardFields.Size = New System.Drawing.Size(616, 55)
        Me.txtStandardFields.StyleController = Me.lcElementauswahl
        Me.txtStandardFields.TabIndex = 1
        '
        'rootElementauswahl
        '
        Me.rootElementauswahl.GroupBordersVisible = False
        Me.rootElementauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenfelder})
        Me.rootElementauswahl.Name = "rootElementauswahl"
        Me.rootElementauswahl.Size = New System.Drawing.Size(666, 353)
        Me.rootElementauswahl.TextVisible = False
        '
        'grpDatenfelder
        '
        Me.grpDatenfelder.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpDatenfelder.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTreeListView, Me.itemStandardFields})
        Me.grpDatenfelder.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenfelder.Name = "grpDatenfelder"
        Me.grpDatenfelder.Size = New System.Drawing.Size(646, 333)
        Me.grpDatenfelder.Text = "Datenfelder"
        '
        'itemTreeListView
        '
        Me.itemTreeListView.Control = Me.TreeListView
        Me.itemTreeListView.Location = New System.Drawing.Point(0, 0)
        Me.itemTreeListView.Name = "itemTreeListView"
        Me.itemTreeListView.Size = New System.Drawing.Size(622, 249)
        Me.itemTreeListView.TextVisible = False
        '
        'itemStandardFields
        '
        Me.itemStandardFields.Control = Me.txtStandardFields
        Me.itemStandardFields.Location = New System.Drawing.Point(0, 249)
        Me.itemStandardFields.MaxSize = New System.Drawing.Size(0, 59)
        Me.itemStandardFields.MinSize = New System.Drawing.Size(54, 59)
        Me.itemStandardFields.Name = "itemStandardFields"
        Me.itemStandardFields.Size = New System.Drawing.Size(622, 59)
        Me.itemStandardFields.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStandardFields.TextVisible = False
        '
        'Page_Properties_BatBase
        '
        Me.Page_Properties_BatBase.Controls.Add(Me.lcBatBase)
        Me.Page_Properties_BatBase.DescriptionText = "Legen Sie die Optionen für den BatBase-Export fest."
        Me.Page_Properties_BatBase.Name = "Page_Properties_BatBase"
        Me.Page_Properties_BatBase.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties_BatBase.Text = "BatBase-Optionen"
        '
        'lcBatBase
        '
        Me.lcBatBase.Controls.Add(Me.chkBatBase_Zentralpunkt)
        Me.lcBatBase.Controls.Add(Me.txtBatBase_ZentralX)
        Me.lcBatBase.Controls.Add(Me.txtBatBase_ZentralY)
        Me.lcBatBase.Controls.Add(Me.txtBatBase_Exportmodus)
        Me.lcBatBase.Controls.Add(Me.chkBatBase_UseAllDataFromRingnummer)
        Me.lcBatBase.Controls.Add(Me.txtBatBase_OrtstypAggregieren)
        Me.lcBatBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcBatBase.Location = New System.Drawing.Point(0, 0)
        Me.lcBatBase.Name = "lcBatBase"
        Me.lcBatBase.Root = Me.rootBatBase
        Me.lcBatBase.Size = New System.Drawing.Size(666, 353)
        Me.lcBatBase.TabIndex = 0
        Me.lcBatBase.Text = "lcBatBase"
        '
        'chkBatBase_Zentralpunkt
        '
        Me.chkBatBase_Zentralpunkt.AccessibleDescription = "Gibt die Daten mit einem festen Zentralpunkt aus."
        Me.chkBatBase_Zentralpunkt.AccessibleName = "Daten mit definiertem Zentralpunkt ausgeben"
        Me.chkBatBase_Zentralpunkt.Location = New System.Drawing.Point(26, 45)
        Me.chkBatBase_Zentralpunkt.Name = "chkBatBase_Zentralpunkt"
        Me.chkBatBase_Zentralpunkt.Properties.Caption = "Daten mit definiertem &Zentralpunkt ausgeben"
        Me.chkBatBase_Zentralpunkt.Size = New System.Drawing.Size(616, 20)
        Me.chkBatBase_Zentralpunkt.StyleController = Me.lcBatBase
        Me.chkBatBase_Zentralpunkt.TabIndex = 0
        '
        'txtBatBase_ZentralX
        '
        Me.txtBatBase_ZentralX.AccessibleDescription = "Rechtswert des Zentralpunktes in WGS84."
        Me.txtBatBase_ZentralX.AccessibleName = "Zentralpunkt (X, WGS84)"
        Me.txtBatBase_ZentralX.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBatBase_ZentralX.IsButtonVisible = False
        Me.txtBatBase_ZentralX.Location = New System.Drawing.Point(204, 70)
        Me.txtBatBase_ZentralX.Name = "txtBatBase_ZentralX"
        Me.txtBatBase_ZentralX.Size = New System.Drawing.Size(438, 21)
        Me.txtBatBase_ZentralX.TabIndex = 1
        Me.txtBatBase_ZentralX.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtBatBase_ZentralX.Value = ""
        '
        'txtBatBase_ZentralY
        '
        Me.txtBatBase_ZentralY.AccessibleDescription = "Hochwert des Zentralpunktes in WGS84."
        Me.txtBatBase_ZentralY.AccessibleName = "Zentralpunkt (Y, WGS84)"
        Me.txtBatBase_ZentralY.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBatBase_ZentralY.IsButtonVisible = False
        Me.txtBatBase_ZentralY.Location = New System.Drawing.Point(204, 95)
        Me.txtBatBase_ZentralY.Name = "txtBatBase_ZentralY"
        Me.txtBatBase_ZentralY.Size = New System.Drawing.Size(438, 21)
        Me.txtBatBase_ZentralY.TabIndex = 2
        Me.txtBatBase_ZentralY.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtBatBase_ZentralY.Value = ""
        '
        'txtBatBase_Exportmodus
        '
        Me.txtBatBase_Exportmodus.AccessibleDescription = "Art des BatBase-Exports."
        Me.txtBatBase_Exportmodus.AccessibleName = "Exportmodus"
        Me.txtBatBase_Exportmodus.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.txtBatBase_Exportmodus.IsButtonVisible = False
        Me.txtBatBase_Exportmodus.Location = New System.Drawing.Point(204, 145)
        Me.txtBatBase_Exportmodus.Name = "txtBatBase_Exportmodus"
        Me.txtBatBase_Exportmodus.Size = New System.Drawing.Size(438, 21)
        Me.txtBatBase_Exportmodus.TabIndex = 3
        Me.txtBatBase_Exportmodus.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.txtBatBase_Exportmodus.Value = ""
        '
        'chkBatBase_UseAllDataFromRingnummer
        '
        Me.chkBatBase_UseAllDataFromRingnummer.AccessibleDescription = "Nimmt alle Datensätze zu einer Ringnummer mit."
        Me.chkBatBase_UseAllDataFromRingnummer.AccessibleName = "Alle vorhandenen Daten für eine Ringnummer verwenden"
        Me.chkBatBase_UseAllDataFromRingnummer.Location = New System.Drawing.Point(26, 170)
        Me.chkBatBase_UseAllDataFromRingnummer.Name = "chkBatBase_UseAllDataFromRingnummer"
        Me.chkBatBase_UseAllDataFromRingnummer.Properties.Caption = "&Alle vorhandenen Daten für eine Ringnummer verwenden"
        Me.chkBatBase_UseAllDataFromRingnummer.Size = New System.Drawing.Size(616, 20)
        Me.chkBatBase_UseAllDataFromRingnummer.StyleController = Me.lcBatBase
        Me.chkBatBase_UseAllDataFromRingnummer.TabIndex = 4
        '
        'txtBatBase_OrtstypAggregieren
        '
        Me.txtBatBase_OrtstypAggregieren.AccessibleDescription = "Ortstyp, aus dem der Ort übernommen wird."
        Me.txtBatBase_OrtstypAggregieren.AccessibleName = "Ort aus Ortstyp übernehmen"
        Me.txtBatBase_OrtstypAggregieren.Location = New System.Drawing.Point(204, 195)
        Me.txtBatBase_OrtstypAggregieren.Name = "txtBatBase_OrtstypAggregieren"
        Me.txtBatBase_OrtstypAggregieren.Size = New System.Drawing.Size(438, 21)
        Me.txtBatBase_OrtstypAggregieren.TabIndex = 5
        Me.txtBatBase_OrtstypAggregieren.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Normal
        '
        'rootBatBase
        '
        Me.rootBatBase.GroupBordersVisible = False
        Me.rootBatBase.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZentralpunkt, Me.grpBatBaseOptionen})
        Me.rootBatBase.Name = "rootBatBase"
        Me.rootBatBase.Size = New System.Drawing.Size(666, 353)
        Me.rootBatBase.TextVisible = False
        '
        'grpZentralpunkt
        '
        Me.grpZentralpunkt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBatBaseZentralpunkt, Me.itemBatBaseZentralX, Me.itemBatBaseZentralY})
        Me.grpZentralpunkt.Location = New System.Drawing.Point(0, 0)
        Me.grpZentralpunkt.Name = "grpZentralpunkt"
        Me.grpZentralpunkt.Size = New System.Drawing.Size(646, 101)
        Me.grpZentralpunkt.Text = "Zentralpunkt"
        '
        'itemBatBaseZentralpunkt
        '
        Me.itemBatBaseZentralpunkt.Control = Me.chkBatBase_Zentralpunkt
        Me.itemBatBaseZentralpunkt.Location = New System.Drawing.Point(0, 0)
        Me.itemBatBaseZentralpunkt.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBatBaseZentralpunkt.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBatBaseZentralpunkt.Name = "itemBatBaseZentralpunkt"
        Me.itemBatBaseZentralpunkt.Size = New System.Drawing.Size(622, 25)
        Me.itemBatBaseZentralpunkt.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBatBaseZentralpunkt.TextVisible = False
        '
        'itemBatBaseZentralX
        '
        Me.itemBatBaseZentralX.Control = Me.txtBatBase_ZentralX
        Me.itemBatBaseZentralX.Location = New System.Drawing.Point(0, 25)
        Me.itemBatBaseZentralX.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBatBaseZentralX.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBatBaseZentralX.Name = "itemBatBaseZentralX"
        Me.itemBatBaseZentralX.Size = New System.Drawing.Size(622, 25)
        Me.itemBatBaseZentralX.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBatBaseZentralX.Text = "Zentralpunkt (&X, WGS84)"
        '
        'itemBatBaseZentralY
        '
        Me.itemBatBaseZentralY.Control = Me.txtBatBase_ZentralY
        Me.itemBatBaseZentralY.Location = New System.Drawing.Point(0, 50)
        Me.itemBatBaseZentralY.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBatBaseZentralY.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBatBaseZentralY.Name = "itemBatBaseZentralY"
        Me.itemBatBaseZentralY.Size = New System.Drawing.Size(622, 25)
        Me.itemBatBaseZentralY.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBatBaseZentralY.Text = "Zentralpunkt (&Y, WGS84)"
        '
        'grpBatBaseOptionen
        '
        Me.grpBatBaseOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBatBaseExportmodus, Me.itemBatBaseUseAllData, Me.itemBatBaseOrtstyp, Me.leerBatBase})
        Me.grpBatBaseOptionen.Location = New System.Drawing.Point(0, 101)
        Me.grpBatBaseOptionen.Name = "grpBatBaseOptionen"
        Me.grpBatBaseOptionen.Size = New System.Drawing.Size(646, 232)
        Me.grpBatBaseOptionen.Text = "Exportoptionen"
        '
        'itemBatBaseExportmodus
        '
        Me.itemBatBaseExportmodus.Control = Me.txtBatBase_Exportmodus
        Me.itemBatBaseExportmodus.Location = New System.Drawing.Point(0, 0)
        Me.itemBatBaseExportmodus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBatBaseExportmodus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBatBaseExportmodus.Name = "itemBatBaseExportmodus"
        Me.itemBatBaseExportmodus.Size = New System.Drawing.Size(622, 25)
        Me.itemBatBaseExportmodus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBatBaseExportmodus.Text = "&Exportmodus"
        '
        'itemBatBaseUseAllData
        '
        Me.itemBatBaseUseAllData.Control = Me.chkBatBase_UseAllDataFromRingnummer
        Me.itemBatBaseUseAllData.Location = New System.Drawing.Point(0, 25)
        Me.itemBatBaseUseAllData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBatBaseUseAllData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBatBaseUseAllData.Name = "itemBatBaseUseAllData"
        Me.itemBatBaseUseAllData.Size = New System.Drawing.Size(622, 25)
        Me.itemBatBaseUseAllData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBatBaseUseAllData.TextVisible = False
        '
        'itemBatBaseOrtstyp
        '
        Me.itemBatBaseOrtstyp.Control = Me.txtBatBase_OrtstypAggregieren
        Me.itemBatBaseOrtstyp.Location = New System.Drawing.Point(0, 50)
        Me.itemBatBaseOrtstyp.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBatBaseOrtstyp.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBatBaseOrtstyp.Name = "itemBatBaseOrtstyp"
        Me.itemBatBaseOrtstyp.Size = New System.Drawing.Size(622, 25)
        Me.itemBatBaseOrtstyp.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBatBaseOrtstyp.Text = "&Ort aus Ortstyp übernehmen"
        '
        'leerBatBase
        '
        Me.leerBatBase.AllowHotTrack = False
        Me.leerBatBase.Location = New System.Drawing.Point(0, 66)
        Me.leerBatBase.Name = "leerBatBase"
        Me.leerBatBase.Size = New System.Drawing.Size(622, 131)
        '
        'Page_Properties_Herausgabe
        '
        Me.Page_Properties_Herausgabe.Controls.Add(Me.lcHerausgabe)
        Me.Page_Properties_Herausgabe.DescriptionText = "Legen Sie fest, wie Verwendung und Herausgabe beachtet werden."
        Me.Page_Properties_Herausgabe.Name = "Page_Properties_Herausgabe"
        Me.Page_Properties_Herausgabe.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties_Herausgabe.Text = "Exportoptionen"
        '
        'lcHerausgabe
        '
        Me.lcHerausgabe.Controls.Add(Me.chkUseVerwendung)
        Me.lcHerausgabe.Controls.Add(Me.chkUseHerausgabe)
        Me.lcHerausgabe.Controls.Add(Me.chkExportBehoerdenintern)
        Me.lcHerausgabe.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcHerausgabe.Location = New System.Drawing.Point(0, 0)
        Me.lcHerausgabe.Name = "lcHerausgabe"
        Me.lcHerausgabe.Root = Me.rootHerausgabe
        Me.lcHerausgabe.Size = New System.Drawing.Size(666, 353)
        Me.lcHerausgabe.TabIndex = 0
        Me.lcHerausgabe.Text = "lcHerausgabe"
        '
        'chkUseVerwendung
        '
        Me.chkUseVerwendung.AccessibleDescription = "Beachtet die Verwendungsvereinbarung der Datensätze."
        Me.chkUseVerwendung.AccessibleName = "Verwendung beachten"
        Me.chkUseVerwendung.Location = New System.Drawing.Point(26, 38)
        Me.chkUseVerwendung.Name = "chkUseVerwendung"
        Me.chkUseVerwendung.Properties.Caption = "&Verwendung beachten"
        Me.chkUseVerwendung.Size = New System.Drawing.Size(616, 20)
        Me.chkUseVerwendung.StyleController = Me.lcHerausgabe
        Me.chkUseVerwendung.TabIndex = 0
        '
        'chkUseHerausgabe
        '
        Me.chkUseHerausgabe.AccessibleDescription = "Beachtet die Herausgabevereinbarung der Datensätze."
        Me.chkUseHerausgabe.AccessibleName = "Herausgabe beachten"
        Me.chkUseHerausgabe.Location = New System.Drawing.Point(26, 63)
        Me.chkUseHerausgabe.Name = "chkUseHerausgabe"
        Me.chkUseHerausgabe.Properties.Caption = "&Herausgabe beachten"
        Me.chkUseHerausgabe.Size = New System.Drawing.Size(616, 20)
        Me.chkUseHerausgabe.StyleController = Me.lcHerausgabe
        Me.chkUseHerausgabe.TabIndex = 1
        '
        'chkExportBehoerdenintern
        '
        Me.chkExportBehoerdenintern.AccessibleDescription = "Gibt auch behördeninterne Datensätze aus."
        Me.chkExportBehoerdenintern.AccessibleName = "Behördeninterne Datensätze exportieren"
        Me.chkExportBehoerdenintern.Location = New System.Drawing.Point(26, 88)
        Me.chkExportBehoerdenintern.Name = "chkExportBehoerdenintern"
        Me.chkExportBehoerdenintern.Properties.Caption = "&Behördeninterne Datensätze exportieren"
        Me.chkExportBehoerdenintern.Size = New System.Drawing.Size(616, 20)
        Me.chkExportBehoerdenintern.StyleController = Me.lcHerausgabe
        Me.chkExportBehoerdenintern.TabIndex = 2
        '
        'rootHerausgabe
        '
        Me.rootHerausgabe.GroupBordersVisible = False
        Me.rootHerausgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpHerausgabe})
        Me.rootHerausgabe.Name = "rootHerausgabe"
        Me.rootHerausgabe.Size = New System.Drawing.Size(666, 353)
        Me.rootHerausgabe.TextVisible = False
        '
        'grpHerausgabe
        '
        Me.grpHerausgabe.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseVerwendung, Me.itemUseHerausgabe, Me.itemExportBehoerdenintern, Me.leerHerausgabe})
        Me.grpHerausgabe.Location = New System.Drawing.Point(0, 0)
        Me.grpHerausgabe.Name = "grpHerausgabe"
        Me.grpHerausgabe.Size = New System.Drawing.Size(646, 333)
        Me.grpHerausgabe.Text = "Verwendung und Herausgabe"
        '
        'itemUseVerwendung
        '
        Me.itemUseVerwendung.Control = Me.chkUseVerwendung
        Me.itemUseVerwendung.Location = New System.Drawing.Point(0, 0)
        Me.itemUseVerwendung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseVerwendung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseVerwendung.Name = "itemUseVerwendung"
        Me.itemUseVerwendung.Size = New System.Drawing.Size(622, 25)
        Me.itemUseVerwendung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseVerwendung.TextVisible = False
        '
        'itemUseHerausgabe
        '
        Me.itemUseHerausgabe.Control = Me.chkUseHerausgabe
        Me.itemUseHerausgabe.Location = New System.Drawing.Point(0, 25)
        Me.itemUseHerausgabe.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseHerausgabe.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseHerausgabe.Name = "itemUseHerausgabe"
        Me.itemUseHerausgabe.Size = New System.Drawing.Size(622, 25)
        Me.itemUseHerausgabe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseHerausgabe.TextVisible = False
        '
        'itemExportBehoerdenintern
        '
        Me.itemExportBehoerdenintern.Control = Me.chkExportBehoerdenintern
        Me.itemExportBehoerdenintern.Location = New System.Drawing.Point(0, 50)
        Me.itemExportBehoerdenintern.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemExportBehoerdenintern.MinSize = New System.Drawing.Size(54, 25)
        Me.itemExportBehoerdenintern.Name = "itemExportBehoerdenintern"
        Me.itemExportBehoerdenintern.Size = New System.Drawing.Size(622, 25)
        Me.itemExportBehoerdenintern.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemExportBehoerdenintern.TextVisible = False
        '
        'leerHerausgabe
        '
        Me.leerHerausgabe.AllowHotTrack = False
        Me.leerHerausgabe.Location = New System.Drawing.Point(0, 75)
        Me.leerHerausgabe.Name = "leerHerausgabe"
        Me.leerHerausgabe.Size = New System.Drawing.Size(622, 233)
        '
        'Page_Properties_Verbreitungsgebiet
        '
        Me.Page_Properties_Verbreitungsgebiet.Controls.Add(Me.lcVerbreitung)
        Me.Page_Properties_Verbreitungsgebiet.DescriptionText = "Legen Sie die Pufferweite für das Verbreitungsgebiet fest."
        Me.Page_Properties_Verbreitungsgebiet.Name = "Page_Properties_Verbreitungsgebiet"
        Me.Page_Properties_Verbreitungsgebiet.Size = New System.Drawing.Size(666, 353)
        Me.Page_Properties_Verbreitungsgebiet.Text = "Verbreitungsgebiet"
        '
        'lcVerbreitung
        '
        Me.lcVerbreitung.Controls.Add(Me.cboBuffer)
        Me.lcVerbreitung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcVerbreitung.Location = New System.Drawing.Point(0, 0)
        Me.lcVerbreitung.Name = "lcVerbreitung"
        Me.lcVerbreitung.Root = Me.rootVerbreitung
        Me.lcVerbreitung.Size = New System.Drawing.Size(666, 353)
        Me.lcVerbreitung.TabIndex = 0
        Me.lcVerbreitung.Text = "lcVerbreitung"
        '
        'cboBuffer
        '
        Me.cboBuffer.AccessibleDescription = "Pufferweite um die Fundpunkte in Metern."
        Me.cboBuffer.AccessibleName = "Pufferweite in m"
        Me.cboBuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.Location = New System.Drawing.Point(139, 38)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.Size = New System.Drawing.Size(503, 21)
        Me.cboBuffer.TabIndex = 0
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.cboBuffer.Value = ""
        '
        'rootVerbreitung
        '
        Me.rootVerbreitung.GroupBordersVisible = False
        Me.rootVerbreitung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpVerbreitung})
        Me.rootVerbreitung.Name = "rootVerbreitung"
        Me.rootVerbreitung.Size = New System.Drawing.Size(666, 353)
        Me.rootVerbreitung.TextVisible = False
        '
        'grpVerbreitung
        '
        Me.grpVerbreitung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBuffer, Me.leerVerbreitung})
        Me.grpVerbreitung.Location = New System.Drawing.Point(0, 0)
        Me.grpVerbreitung.Name = "grpVerbreitung"
        Me.grpVerbreitung.Size = New System.Drawing.Size(646, 333)
        Me.grpVerbreitung.Text = "Pufferweite"
        '
        'itemBuffer
        '
        Me.itemBuffer.Control = Me.cboBuffer
        Me.itemBuffer.Location = New System.Drawing.Point(0, 0)
        Me.itemBuffer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBuffer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBuffer.Name = "itemBuffer"
        Me.itemBuffer.Size = New System.Drawing.Size(622, 25)
        Me.itemBuffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBuffer.Text = "&Pufferweite in m"
        '
        'leerVerbreitung
        '
        Me.leerVerbreitung.AllowHotTrack = False
        Me.leerVerbreitung.Location = New System.Drawing.Point(0, 25)
        Me.leerVerbreitung.Name = "leerVerbreitung"
        Me.leerVerbreitung.Size = New System.Drawing.Size(622, 283)
        '
        'Page_Raster
        '
        Me.Page_Raster.Controls.Add(Me.lcRaster)
        Me.Page_Raster.DescriptionText = "Wählen Sie das Raster für die Ausgabe."
        Me.Page_Raster.Name = "Page_Raster"
        Me.Page_Raster.Size = New System.Drawing.Size(666, 353)
        Me.Page_Raster.Text = "Rasterauswahl"
        '
        'lcRaster
        '
        Me.lcRaster.Controls.Add(Me.cboRaster_Raster)
        Me.lcRaster.Controls.Add(Me.cboRasterGenauigkeit_Raster)
        Me.lcRaster.Controls.Add(Me.cboRasterModus_Raster)
        Me.lcRaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcRaster.Location = New System.Drawing.Point(0, 0)
        Me.lcRaster.Name = "lcRaster"
        Me.lcRaster.Root = Me.rootRaster
        Me.lcRaster.Size = New System.Drawing.Size(666, 353)
        Me.lcRaster.TabIndex = 0
        Me.lcRaster.Text = "lcRaster"
        '
        'cboRaster_Raster
        '
        Me.cboRaster_Raster.AccessibleDescription = "Rastersystem der Ausgabe."
        Me.cboRaster_Raster.AccessibleName = "Raster"
        Me.cboRaster_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRaster_Raster.IsButtonVisible = False
        Me.cboRaster_Raster.Location = New System.Drawing.Point(139, 38)
        Me.cboRaster_Raster.Name = "cboRaster_Raster"
        Me.cboRaster_Raster.Size = New System.Drawing.Size(503, 21)
        Me.cboRaster_Raster.TabIndex = 0
        Me.cboRaster_Raster.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboRaster_Raster.Value = ""
        '
        'cboRasterGenauigkeit_Raster
        '
        Me.cboRasterGenauigkeit_Raster.AccessibleDescription = "Weite der Rasterzellen."
        Me.cboRasterGenauigkeit_Raster.AccessibleName = "Rasterweite"
        Me.cboRasterGenauigkeit_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterGenauigkeit_Raster.IsButtonVisible = False
        Me.cboRasterGenauigkeit_Raster.Location = New System.Drawing.Point(139, 63)
        Me.cboRasterGenauigkeit_Raster.Name = "cboRasterGenauigkeit_Raster"
        Me.cboRasterGenauigkeit_Raster.Size = New System.Drawing.Size(503, 21)
        Me.cboRasterGenauigkeit_Raster.TabIndex = 1
        Me.cboRasterGenauigkeit_Raster.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboRasterGenauigkeit_Raster.Value = ""
        '
        'cboRasterModus_Raster
        '
        Me.cboRasterModus_Raster.AccessibleDescription = "Art der Rasterausgabe."
        Me.cboRasterModus_Raster.AccessibleName = "Ausgabemodus"
        Me.cboRasterModus_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterModus_Raster.IsButtonVisible = False
        Me.cboRasterModus_Raster.Location = New System.Drawing.Point(139, 88)
        Me.cboRasterModus_Raster.Name = "cboRasterModus_Raster"
        Me.cboRasterModus_Raster.Size = New System.Drawing.Size(503, 21)
        Me.cboRasterModus_Raster.TabIndex = 2
        Me.cboRasterModus_Raster.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboRasterModus_Raster.Value = ""
        '
        'rootRaster
        '
        Me.rootRaster.GroupBordersVisible = False
        Me.rootRaster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRasterauswahl})
        Me.rootRaster.Name = "rootRaster"
        Me.rootRaster.Size = New System.Drawing.Size(666, 353)
        Me.rootRaster.TextVisible = False
        '
        'grpRasterauswahl
        '
        Me.grpRasterauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRasterRaster, Me.itemRasterGenauigkeit, Me.itemRasterModus, Me.leerRaster})
        Me.grpRasterauswahl.Location = New System.Drawing.Point(0, 0)
        Me.grpRasterauswahl.Name = "grpRasterauswahl"
        Me.grpRasterauswahl.Size = New System.Drawing.Size(646, 333)
        Me.grpRasterauswahl.Text = "Raster"
        '
        'itemRasterRaster
        '
        Me.itemRasterRaster.Control = Me.cboRaster_Raster
        Me.itemRasterRaster.Location = New System.Drawing.Point(0, 0)
        Me.itemRasterRaster.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRasterRaster.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRasterRaster.Name = "itemRasterRaster"
        Me.itemRasterRaster.Size = New System.Drawing.Size(622, 25)
        Me.itemRasterRaster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRasterRaster.Text = "&Raster"
        '
        'itemRasterGenauigkeit
        '
        Me.itemRasterGenauigkeit.Control = Me.cboRasterGenauigkeit_Raster
        Me.itemRasterGenauigkeit.Location = New System.Drawing.Point(0, 25)
        Me.itemRasterGenauigkeit.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRasterGenauigkeit.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRasterGenauigkeit.Name = "itemRasterGenauigkeit"
        Me.itemRasterGenauigkeit.Size = New System.Drawing.Size(622, 25)
        Me.itemRasterGenauigkeit.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRasterGenauigkeit.Text = "Raster&weite"
        '
        'itemRasterModus
        '
        Me.itemRasterModus.Control = Me.cboRasterModus_Raster
        Me.itemRasterModus.Location = New System.Drawing.Point(0, 50)
        Me.itemRasterModus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRasterModus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRasterModus.Name = "itemRasterModus"
        Me.itemRasterModus.Size = New System.Drawing.Size(622, 25)
        Me.itemRasterModus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRasterModus.Text = "&Ausgabemodus"
        '
        'leerRaster
        '
        Me.leerRaster.AllowHotTrack = False
        Me.leerRaster.Location = New System.Drawing.Point(0, 75)
        Me.leerRaster.Name = "leerRaster"
        Me.leerRaster.Size = New System.Drawing.Size(622, 233)
        '
        'Page_Raster_Beobachtungen
        '
        Me.Page_Raster_Beobachtungen.Controls.Add(Me.lcRasterBeobachtungen)
        Me.Page_Raster_Beobachtungen.DescriptionText = "Legen Sie die Rasterung der Beobachtungsdaten fest."
        Me.Page_Raster_Beobachtungen.Name = "Page_Raster_Beobachtungen"
        Me.Page_Raster_Beobachtungen.Size = New System.Drawing.Size(666, 353)
        Me.Page_Raster_Beobachtungen.Text = "Rasterung der Beobachtungsdaten"
        '
        'lcRasterBeobachtungen
        '
        Me.lcRasterBeobachtungen.Controls.Add(Me.cboRasterGenauigkeit_Beobachtungen)
        Me.lcRasterBeobachtungen.Controls.Add(Me.opt_LowToleranz_NoExport)
        Me.lcRasterBeobachtungen.Controls.Add(Me.opt_LowToleranz_UseBeobachtung)
        Me.lcRasterBeobachtungen.Controls.Add(Me.opt_LowToleranz_UseRasterGenauigkeit)
        Me.lcRasterBeobachtungen.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcRasterBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.lcRasterBeobachtungen.Name = "lcRasterBeobachtungen"
        Me.lcRasterBeobachtungen.Root = Me.rootRasterBeobachtungen
        Me.lcRasterBeobachtungen.Size = New System.Drawing.Size(666, 353)
        Me.lcRasterBeobachtungen.TabIndex = 0
        Me.lcRasterBeobachtungen.Text = "lcRasterBeobachtungen"
        '
        'cboRasterGenauigkeit_Beobachtungen
        '
        Me.cboRasterGenauigkeit_Beobachtungen.AccessibleDescription = "Weite der Rasterzellen für die Beobachtungsdaten."
        Me.cboRasterGenauigkeit_Beobachtungen.AccessibleName = "Rasterweite"
        Me.cboRasterGenauigkeit_Beobachtungen.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboRasterGenauigkeit_Beobachtungen.IsButtonVisible = False
        Me.cboRasterGenauigkeit_Beobachtungen.Location = New System.Drawing.Point(139, 45)
        Me.cboRasterGenauigkeit_Beobachtungen.Name = "cboRasterGenauigkeit_Beobachtungen"
        Me.cboRasterGenauigkeit_Beobachtungen.Size = New System.Drawing.Size(503, 21)
        Me.cboRasterGenauigkeit_Beobachtungen.TabIndex = 0
        Me.cboRasterGenauigkeit_Beobachtungen.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboRasterGenauigkeit_Beobachtungen.Value = ""
        '
        'opt_LowToleranz_NoExport
        '
        Me.opt_LowToleranz_NoExport.AccessibleDescription = "Übergeht Datensätze, deren Genauigkeit nicht ausreicht."
        Me.opt_LowToleranz_NoExport.AccessibleName = "nicht exportieren"
        Me.opt_LowToleranz_NoExport.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.opt_LowToleranz_NoExport.EditValue = True
        Me.opt_LowToleranz_NoExport.Location = New System.Drawing.Point(26, 120)
        Me.opt_LowToleranz_NoExport.Name = "opt_LowToleranz_NoExport"
        Me.opt_LowToleranz_NoExport.Properties.Caption = "&nicht exportieren"
        Me.opt_LowToleranz_NoExport.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opt_LowToleranz_NoExport.Properties.RadioGroupIndex = 2
        Me.opt_LowToleranz_NoExport.Size = New System.Drawing.Size(616, 20)
        Me.opt_LowToleranz_NoExport.StyleController = Me.lcRasterBeobachtungen
        Me.opt_LowToleranz_NoExport.TabIndex = 1
        '
        'opt_LowToleranz_UseBeobachtung
        '
        Me.opt_LowToleranz_UseBeobachtung.AccessibleDescription = "Gibt solche Datensätze in ihrer eigenen Toleranz aus."
        Me.opt_LowToleranz_UseBeobachtung.AccessibleName = "in der Toleranz des Datensatzes exportieren"
        Me.opt_LowToleranz_UseBeobachtung.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.opt_LowToleranz_UseBeobachtung.Location = New System.Drawing.Point(26, 145)
        Me.opt_LowToleranz_UseBeobachtung.Name = "opt_LowToleranz_UseBeobachtung"
        Me.opt_LowToleranz_UseBeobachtung.Properties.Caption = "in der &Toleranz des Datensatzes exportieren"
        Me.opt_LowToleranz_UseBeobachtung.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opt_LowToleranz_UseBeobachtung.Properties.RadioGroupIndex = 2
        Me.opt_LowToleranz_UseBeobachtung.Size = New System.Drawing.Size(616, 20)
        Me.opt_LowToleranz_UseBeobachtung.StyleController = Me.lcRasterBeobachtungen
        Me.opt_LowToleranz_UseBeobachtung.TabIndex = 2
        '
        'opt_LowToleranz_UseRasterGenauigkeit
        '
        Me.opt_LowToleranz_UseRasterGenauigkeit.AccessibleDescription = "Gibt solche Datensätze in der oben gewählten Rasterweite aus."
        Me.opt_LowToleranz_UseRasterGenauigkeit.AccessibleName = "in der oben angegebenen Rasterweite exportieren"
        Me.opt_LowToleranz_UseRasterGenauigkeit.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.opt_LowToleranz_UseRasterGenauigkeit.Location = New System.Drawing.Point(26, 170)
        Me.opt_LowToleranz_UseRasterGenauigkeit.Name = "opt_LowToleranz_UseRasterGenauigkeit"
        Me.opt_LowToleranz_UseRasterGenauigkeit.Properties.Caption = "in der &oben angegebenen Rasterweite exportieren"
        Me.opt_LowToleranz_UseRasterGenauigkeit.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.opt_LowToleranz_UseRasterGenauigkeit.Properties.RadioGroupIndex = 2
        Me.opt_LowToleranz_UseRasterGenauigkeit.Size = New System.Drawing.Size(616, 20)
        Me.opt_LowToleranz_UseRasterGenauigkeit.StyleController = Me.lcRasterBeobachtungen
        Me.opt_LowToleranz_UseRasterGenauigkeit.TabIndex = 3
        '
        'rootRasterBeobachtungen
        '
        Me.rootRasterBeobachtungen.GroupBordersVisible = False
        Me.rootRasterBeobachtungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRasterungBeobachtungen, Me.grpLowToleranz})
        Me.rootRasterBeobachtungen.Name = "rootRasterBeobachtungen"
        Me.rootRasterBeobachtungen.Size = New System.Drawing.Size(666, 353)
        Me.rootRasterBeobachtungen.TextVisible = False
        '
        'grpRasterungBeobachtungen
        '
        Me.grpRasterungBeobachtungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRasterGenauigkeitBeobachtungen})
        Me.grpRasterungBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.grpRasterungBeobachtungen.Name = "grpRasterungBeobachtungen"
        Me.grpRasterungBeobachtungen.Size = New System.Drawing.Size(646, 51)
        Me.grpRasterungBeobachtungen.Text = "Rasterweite"
        '
        'itemRasterGenauigkeitBeobachtungen
        '
        Me.itemRasterGenauigkeitBeobachtungen.Control = Me.cboRasterGenauigkeit_Beobachtungen
        Me.itemRasterGenauigkeitBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.itemRasterGenauigkeitBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRasterGenauigkeitBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRasterGenauigkeitBeobachtungen.Name = "itemRasterGenauigkeitBeobachtungen"
        Me.itemRasterGenauigkeitBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemRasterGenauigkeitBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRasterGenauigkeitBeobachtungen.Text = "Raster&weite"
        '
        'grpLowToleranz
        '
        Me.grpLowToleranz.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLowToleranzNoExport, Me.itemLowToleranzUseBeobachtung, Me.itemLowToleranzUseRaster, Me.leerRasterBeobachtungen})
        Me.grpLowToleranz.Location = New System.Drawing.Point(0, 51)
        Me.grpLowToleranz.Name = "grpLowToleranz"
        Me.grpLowToleranz.Size = New System.Drawing.Size(646, 282)
        Me.grpLowToleranz.Text = "Daten mit nicht ausreichender Genauigkeit"
        '
        'itemLowToleranzNoExport
        '
        Me.itemLowToleranzNoExport.Control = Me.opt_LowToleranz_NoExport
        Me.itemLowToleranzNoExport.Location = New System.Drawing.Point(0, 0)
        Me.itemLowToleranzNoExport.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLowToleranzNoExport.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLowToleranzNoExport.Name = "itemLowToleranzNoExport"
        Me.itemLowToleranzNoExport.Size = New System.Drawing.Size(622, 25)
        Me.itemLowToleranzNoExport.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLowToleranzNoExport.TextVisible = False
        '
        'itemLowToleranzUseBeobachtung
        '
        Me.itemLowToleranzUseBeobachtung.Control = Me.opt_LowToleranz_UseBeobachtung
        Me.itemLowToleranzUseBeobachtung.Location = New System.Drawing.Point(0, 25)
        Me.itemLowToleranzUseBeobachtung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLowToleranzUseBeobachtung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLowToleranzUseBeobachtung.Name = "itemLowToleranzUseBeobachtung"
        Me.itemLowToleranzUseBeobachtung.Size = New System.Drawing.Size(622, 25)
        Me.itemLowToleranzUseBeobachtung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLowToleranzUseBeobachtung.TextVisible = False
        '
        'itemLowToleranzUseRaster
        '
        Me.itemLowToleranzUseRaster.Control = Me.opt_LowToleranz_UseRasterGenauigkeit
        Me.itemLowToleranzUseRaster.Location = New System.Drawing.Point(0, 50)
        Me.itemLowToleranzUseRaster.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLowToleranzUseRaster.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLowToleranzUseRaster.Name = "itemLowToleranzUseRaster"
        Me.itemLowToleranzUseRaster.Size = New System.Drawing.Size(622, 25)
        Me.itemLowToleranzUseRaster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLowToleranzUseRaster.TextVisible = False
        '
        'leerRasterBeobachtungen
        '
        Me.leerRasterBeobachtungen.AllowHotTrack = False
        Me.leerRasterBeobachtungen.Location = New System.Drawing.Point(0, 66)
        Me.leerRasterBeobachtungen.Name = "leerRasterBeobachtungen"
        Me.leerRasterBeobachtungen.Size = New System.Drawing.Size(622, 181)
        '
        'Page_Samson
        '
        Me.Page_Samson.Controls.Add(Me.lcSamson)
        Me.Page_Samson.DescriptionText = "Legen Sie die Optionen für den Samson-Export fest."
        Me.Page_Samson.Name = "Page_Samson"
        Me.Page_Samson.Size = New System.Drawing.Size(666, 353)
        Me.Page_Samson.Text = "Samson-Exportoptionen"
        '
        'lcSamson
        '
        Me.lcSamson.Controls.Add(Me.txtJahrSamson)
        Me.lcSamson.Controls.Add(Me.chkSamsonUseBeobachtungen)
        Me.lcSamson.Controls.Add(Me.chkSamsonUseBewertungen)
        Me.lcSamson.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcSamson.Location = New System.Drawing.Point(0, 0)
        Me.lcSamson.Name = "lcSamson"
        Me.lcSamson.Root = Me.rootSamson
        Me.lcSamson.Size = New System.Drawing.Size(666, 353)
        Me.lcSamson.TabIndex = 0
        Me.lcSamson.Text = "lcSamson"
        '
        'txtJahrSamson
        '
        Me.txtJahrSamson.AccessibleDescription = "Jahr, für das ausgegeben wird."
        Me.txtJahrSamson.AccessibleName = "Ausgabejahr"
        Me.txtJahrSamson.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtJahrSamson.IsButtonVisible = False
        Me.txtJahrSamson.Location = New System.Drawing.Point(139, 38)
        Me.txtJahrSamson.Name = "txtJahrSamson"
        Me.txtJahrSamson.Size = New System.Drawing.Size(503, 21)
        Me.txtJahrSamson.TabIndex = 0
        Me.txtJahrSamson.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        Me.txtJahrSamson.Value = ""
        '
        'chkSamsonUseBeobachtungen
        '
        Me.chkSamsonUseBeobachtungen.AccessibleDescription = "Gibt die Beobachtungen mit aus."
        Me.chkSamsonUseBeobachtungen.AccessibleName = "Beobachtungen exportieren"
        Me.chkSamsonUseBeobachtungen.Location = New System.Drawing.Point(26, 63)
        Me.chkSamsonUseBeobachtungen.Name = "chkSamsonUseBeobachtungen"
        Me.chkSamsonUseBeobachtungen.Properties.Caption = "&Beobachtungen exportieren"
        Me.chkSamsonUseBeobachtungen.Size = New System.Drawing.Size(616, 20)
        Me.chkSamsonUseBeobachtungen.StyleController = Me.lcSamson
        Me.chkSamsonUseBeobachtungen.TabIndex = 1
        '
        'chkSamsonUseBewertungen
        '
        Me.chkSamsonUseBewertungen.AccessibleDescription = "Gibt die Bewertungen mit aus."
        Me.chkSamsonUseBewertungen.AccessibleName = "Bewertungen exportieren"
        Me.chkSamsonUseBewertungen.Location = New System.Drawing.Point(26, 88)
        Me.chkSamsonUseBewertungen.Name = "chkSamsonUseBewertungen"
        Me.chkSamsonUseBewertungen.Properties.Caption = "Be&wertungen exportieren"
        Me.chkSamsonUseBewertungen.Size = New System.Drawing.Size(616, 20)
        Me.chkSamsonUseBewertungen.StyleController = Me.lcSamson
        Me.chkSamsonUseBewertungen.TabIndex = 2
        '
        'rootSamson
        '
        Me.rootSamson.GroupBordersVisible = False
        Me.rootSamson.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpSamson})
        Me.rootSamson.Name = "rootSamson"
        Me.rootSamson.Size = New System.Drawing.Size(666, 353)
        Me.rootSamson.TextVisible = False
        '
        'grpSamson
        '
        Me.grpSamson.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJahrSamson, Me.itemSamsonBeobachtungen, Me.itemSamsonBewertungen, Me.leerSamson})
        Me.grpSamson.Location = New System.Drawing.Point(0, 0)
        Me.grpSamson.Name = "grpSamson"
        Me.grpSamson.Size = New System.Drawing.Size(646, 333)
        Me.grpSamson.Text = "Inhalt des Exports"
        '
        'itemJahrSamson
        '
        Me.itemJahrSamson.Control = Me.txtJahrSamson
        Me.itemJahrSamson.Location = New System.Drawing.Point(0, 0)
        Me.itemJahrSamson.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJahrSamson.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJahrSamson.Name = "itemJahrSamson"
        Me.itemJahrSamson.Size = New System.Drawing.Size(622, 25)
        Me.itemJahrSamson.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJahrSamson.Text = "&Ausgabejahr"
        '
        'itemSamsonBeobachtungen
        '
        Me.itemSamsonBeobachtungen.Control = Me.chkSamsonUseBeobachtungen
        Me.itemSamsonBeobachtungen.Location = New System.Drawing.Point(0, 25)
        Me.itemSamsonBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSamsonBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSamsonBeobachtungen.Name = "itemSamsonBeobachtungen"
        Me.itemSamsonBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemSamsonBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSamsonBeobachtungen.TextVisible = False
        '
        'itemSamsonBewertungen
        '
        Me.itemSamsonBewertungen.Control = Me.chkSamsonUseBewertungen
        Me.itemSamsonBewertungen.Location = New System.Drawing.Point(0, 50)
        Me.itemSamsonBewertungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSamsonBewertungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSamsonBewertungen.Name = "itemSamsonBewertungen"
        Me.itemSamsonBewertungen.Size = New System.Drawing.Size(622, 25)
        Me.itemSamsonBewertungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSamsonBewertungen.TextVisible = False
        '
        'leerSamson
        '
        Me.leerSamson.AllowHotTrack = False
        Me.leerSamson.Location = New System.Drawing.Point(0, 75)
        Me.leerSamson.Name = "leerSamson"
        Me.leerSamson.Size = New System.Drawing.Size(622, 233)
        '
        'frmAssiExportShape
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportShape"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Daten exportieren"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataFilter.ResumeLayout(False)
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDataFilter.ResumeLayout(False)
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWinterquartier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraumDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.lcShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcShapeFile.ResumeLayout(False)
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddWorkerItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddWorkerItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Referenzsystem.ResumeLayout(False)
        CType(Me.lcReferenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcReferenzsystem.ResumeLayout(False)
        CType(Me.cboEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootReferenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpReferenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerReferenzsystem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Transponierte_Orte.ResumeLayout(False)
        CType(Me.lcTransponiert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcTransponiert.ResumeLayout(False)
        CType(Me.txtJahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootTransponiert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTransponiert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerTransponiert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Elementauswahl.ResumeLayout(False)
        CType(Me.lcElementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcElementauswahl.ResumeLayout(False)
        CType(Me.txtStandardFields.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootElementauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenfelder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeListView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTreeListView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStandardFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_BatBase.ResumeLayout(False)
        CType(Me.lcBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcBatBase.ResumeLayout(False)
        CType(Me.chkBatBase_Zentralpunkt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBatBase_ZentralX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBatBase_ZentralY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBatBase_Exportmodus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatBase_UseAllDataFromRingnummer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBatBase_OrtstypAggregieren, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZentralpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBatBaseZentralpunkt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBatBaseZentralX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBatBaseZentralY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBatBaseOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBatBaseExportmodus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBatBaseUseAllData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBatBaseOrtstyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Herausgabe.ResumeLayout(False)
        CType(Me.lcHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcHerausgabe.ResumeLayout(False)
        CType(Me.chkUseVerwendung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseHerausgabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExportBehoerdenintern.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseVerwendung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemExportBehoerdenintern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerHerausgabe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Properties_Verbreitungsgebiet.ResumeLayout(False)
        CType(Me.lcVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcVerbreitung.ResumeLayout(False)
        CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerVerbreitung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Raster.ResumeLayout(False)
        CType(Me.lcRaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcRaster.ResumeLayout(False)
        CType(Me.cboRaster_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRasterGenauigkeit_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRasterModus_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootRaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRasterauswahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterRaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterGenauigkeit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerRaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Raster_Beobachtungen.ResumeLayout(False)
        CType(Me.lcRasterBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcRasterBeobachtungen.ResumeLayout(False)
        CType(Me.cboRasterGenauigkeit_Beobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opt_LowToleranz_NoExport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opt_LowToleranz_UseBeobachtung.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.opt_LowToleranz_UseRasterGenauigkeit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootRasterBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRasterungBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterGenauigkeitBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLowToleranz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLowToleranzNoExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLowToleranzUseBeobachtung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLowToleranzUseRaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerRasterBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Samson.ResumeLayout(False)
        CType(Me.lcSamson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcSamson.ResumeLayout(False)
        CType(Me.txtJahrSamson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSamsonUseBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSamsonUseBewertungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootSamson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSamson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrSamson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSamsonBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSamsonBewertungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerSamson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
