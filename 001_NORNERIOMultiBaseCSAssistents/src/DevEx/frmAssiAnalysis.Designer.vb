Namespace DevEx
Partial Class frmAssiAnalysis
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.optNeuesDiagramm = New DevExpress.XtraEditors.CheckEdit()
        Me.optAddSerieToChart = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNeuesDiagramm = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddSerieToChart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Rasterfrequenz = New DevExpress.XtraWizard.WizardPage()
        Me.lcRasterfrequenz = New DevExpress.XtraLayout.LayoutControl()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.cboArtenTyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboRasterIntersectsMode = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtStartZeitraum1 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStartZeitraum2 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStartZeitraum3 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStartZeitraum4 = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkJoinSynonymeRasterfrequenz = New DevExpress.XtraEditors.CheckEdit()
        Me.rootRasterfrequenz = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRasterfrequenz = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtenTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRasterIntersectsMode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartZeitraum1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartZeitraum2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartZeitraum3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStartZeitraum4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJoinSynonymeRasterfrequenz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerRasterfrequenz = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_GroupList = New DevExpress.XtraWizard.WizardPage()
        Me.lcGroupList = New DevExpress.XtraLayout.LayoutControl()
        Me.chkAutor = New DevExpress.XtraEditors.CheckEdit()
        Me.chkArtengruppe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkFamily = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSystemCode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkEuring = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSchutzstatus = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSysCode = New DevExpress.XtraEditors.CheckEdit()
        Me.chkBeobachter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHerkunft = New DevExpress.XtraEditors.CheckEdit()
        Me.chkReproduktion = New DevExpress.XtraEditors.CheckEdit()
        Me.chkQuartiertyp = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNachweisdaten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkNachweisjahre = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLetzterFund = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPullus = New DevExpress.XtraEditors.CheckEdit()
        Me.rootGroupList = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGroupList = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFelderLinks = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAutor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtengruppe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFamily = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSystemCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEuring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSchutzstatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSysCode = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFelderLinks = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.grpFelderRechts = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHerkunft = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemReproduktion = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemQuartiertyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweisdaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweisjahre = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLetzterFund = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPullus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_GroupListOptions = New DevExpress.XtraWizard.WizardPage()
        Me.lcGroupListOptions = New DevExpress.XtraLayout.LayoutControl()
        Me.chkJoinSynonymeGroupList = New DevExpress.XtraEditors.CheckEdit()
        Me.rootGroupListOptions = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGroupListOptions = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemJoinSynonymeGroupList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerGroupListOptions = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_RasterAuswertung = New DevExpress.XtraWizard.WizardPage()
        Me.lcRasterAuswertung = New DevExpress.XtraLayout.LayoutControl()
        Me.cboRaster_Raster = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboRasterGenauigkeit_Raster = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboBundesland_Raster = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.chkJoinSynonymeRasterliste = New DevExpress.XtraEditors.CheckEdit()
        Me.rootRasterAuswertung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpRasterAuswertung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemRaster_Raster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemRasterGenauigkeit_Raster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBundesland_Raster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJoinSynonymeRasterliste = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerRasterAuswertung = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Orogramm = New DevExpress.XtraWizard.WizardPage()
        Me.lcOrogramm = New DevExpress.XtraLayout.LayoutControl()
        Me.txtMinHeight = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtMaxHeight = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtStepHeight = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkHeightShowLower = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHeightShowHeigher = New DevExpress.XtraEditors.CheckEdit()
        Me.chkHeightShowNoValue = New DevExpress.XtraEditors.CheckEdit()
        Me.rootOrogramm = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOrogramm = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemMinHeight = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemMaxHeight = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStepHeight = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHeightShowLower = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHeightShowHeigher = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHeightShowNoValue = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOrogramm = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_ShapeFile = New DevExpress.XtraWizard.WizardPage()
        Me.lcShapeFile = New DevExpress.XtraLayout.LayoutControl()
        Me.txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton()
        Me.cboEPSGShape = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        Me.txtShapeField = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemEPSGShape = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeField = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerShapeFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_ShapeElements = New DevExpress.XtraWizard.WizardPage()
        Me.lcShapeElements = New DevExpress.XtraLayout.LayoutControl()
        Me.lstGebietsliste_ShapeElements = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.lblShapeElementsStatus = New DevExpress.XtraEditors.LabelControl()
        Me.rootShapeElements = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpShapeElements = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemShapeElementsListe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeElementsStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_ShapeFields = New DevExpress.XtraWizard.WizardPage()
        Me.lcShapeFields = New DevExpress.XtraLayout.LayoutControl()
        Me.lstGebietsliste_ShapeFields = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.lblShapeFieldsStatus = New DevExpress.XtraEditors.LabelControl()
        Me.rootShapeFields = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpShapeFields = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemShapeFieldsListe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShapeFieldsStatus = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optNeuesDiagramm.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAddSerieToChart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNeuesDiagramm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddSerieToChart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Rasterfrequenz.SuspendLayout()
        CType(Me.lcRasterfrequenz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcRasterfrequenz.SuspendLayout()
        CType(Me.cboArtenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRasterIntersectsMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartZeitraum1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartZeitraum2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartZeitraum3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStartZeitraum4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJoinSynonymeRasterfrequenz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootRasterfrequenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRasterfrequenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtenTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterIntersectsMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartZeitraum1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartZeitraum2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartZeitraum3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartZeitraum4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJoinSynonymeRasterfrequenz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerRasterfrequenz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_GroupList.SuspendLayout()
        CType(Me.lcGroupList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcGroupList.SuspendLayout()
        CType(Me.chkAutor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArtengruppe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFamily.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSystemCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEuring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchutzstatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSysCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkQuartiertyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNachweisdaten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNachweisjahre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLetzterFund.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPullus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootGroupList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGroupList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelderLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtengruppe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFamily, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSystemCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSchutzstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSysCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFelderLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFelderRechts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemQuartiertyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweisdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweisjahre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLetzterFund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPullus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_GroupListOptions.SuspendLayout()
        CType(Me.lcGroupListOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcGroupListOptions.SuspendLayout()
        CType(Me.chkJoinSynonymeGroupList.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootGroupListOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGroupListOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJoinSynonymeGroupList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerGroupListOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_RasterAuswertung.SuspendLayout()
        CType(Me.lcRasterAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcRasterAuswertung.SuspendLayout()
        CType(Me.cboRaster_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRasterGenauigkeit_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJoinSynonymeRasterliste.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootRasterAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpRasterAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRaster_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemRasterGenauigkeit_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland_Raster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJoinSynonymeRasterliste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerRasterAuswertung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Orogramm.SuspendLayout()
        CType(Me.lcOrogramm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOrogramm.SuspendLayout()
        CType(Me.txtMinHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaxHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStepHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHeightShowLower.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHeightShowHeigher.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHeightShowNoValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOrogramm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrogramm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMinHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMaxHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStepHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHeightShowLower, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHeightShowHeigher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHeightShowNoValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOrogramm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.lcShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcShapeFile.SuspendLayout()
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEPSGShape, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeElements.SuspendLayout()
        CType(Me.lcShapeElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcShapeElements.SuspendLayout()
        CType(Me.lstGebietsliste_ShapeElements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootShapeElements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeElements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeElementsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeElementsStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFields.SuspendLayout()
        CType(Me.lcShapeFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcShapeFields.SuspendLayout()
        CType(Me.lstGebietsliste_ShapeFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootShapeFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeFieldsListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeFieldsStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für die Auswertung von Beobachtungsdaten."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_Rasterfrequenz)
        Me.WizardControl.Controls.Add(Me.Page_GroupList)
        Me.WizardControl.Controls.Add(Me.Page_GroupListOptions)
        Me.WizardControl.Controls.Add(Me.Page_RasterAuswertung)
        Me.WizardControl.Controls.Add(Me.Page_Orogramm)
        Me.WizardControl.Controls.Add(Me.Page_ShapeFile)
        Me.WizardControl.Controls.Add(Me.Page_ShapeElements)
        Me.WizardControl.Controls.Add(Me.Page_ShapeFields)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FertigSelbstSteuern = True
        Me.WizardControl.HilfeSichtbar = True
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_Rasterfrequenz, Me.Page_GroupList, Me.Page_GroupListOptions, Me.Page_RasterAuswertung, Me.Page_Orogramm, Me.Page_ShapeFile, Me.Page_ShapeElements, Me.Page_ShapeFields})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie die Datenquelle für die Auswertung fest."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(600, 281)
        Me.Page_Datasource.Text = "Datenquelle festlegen"
        '
        'lcDatasource
        '
        Me.lcDatasource.Controls.Add(Me.optFilter)
        Me.lcDatasource.Controls.Add(Me.optDataBase)
        Me.lcDatasource.Controls.Add(Me.optNeuesDiagramm)
        Me.lcDatasource.Controls.Add(Me.optAddSerieToChart)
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
        Me.optFilter.AccessibleDescription = "Wertet nur die Beobachtungen aus, die der aktuelle Filter zeigt."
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
        Me.optDataBase.AccessibleDescription = "Wertet alle Beobachtungen der Datenbank aus."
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
        'optNeuesDiagramm
        '
        Me.optNeuesDiagramm.AccessibleDescription = "Zeichnet die Auswertung in ein neues Diagramm."
        Me.optNeuesDiagramm.AccessibleName = "Neues Diagramm zeichnen"
        Me.optNeuesDiagramm.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optNeuesDiagramm.EditValue = True
        Me.optNeuesDiagramm.Location = New System.Drawing.Point(26, 88)
        Me.optNeuesDiagramm.Name = "optNeuesDiagramm"
        Me.optNeuesDiagramm.Properties.Caption = "&Neues Diagramm zeichnen"
        Me.optNeuesDiagramm.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optNeuesDiagramm.Properties.RadioGroupIndex = 2
        Me.optNeuesDiagramm.Size = New System.Drawing.Size(548, 20)
        Me.optNeuesDiagramm.StyleController = Me.lcDatasource
        Me.optNeuesDiagramm.TabIndex = 2
        '
        'optAddSerieToChart
        '
        Me.optAddSerieToChart.AccessibleDescription = "Fügt die Auswertung als weitere Reihe in das bestehende Diagramm ein."
        Me.optAddSerieToChart.AccessibleName = "Zum bestehenden Diagramm hinzufügen"
        Me.optAddSerieToChart.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optAddSerieToChart.Location = New System.Drawing.Point(26, 113)
        Me.optAddSerieToChart.Name = "optAddSerieToChart"
        Me.optAddSerieToChart.Properties.Caption = "Zum &bestehenden Diagramm hinzufügen"
        Me.optAddSerieToChart.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optAddSerieToChart.Properties.RadioGroupIndex = 2
        Me.optAddSerieToChart.Size = New System.Drawing.Size(548, 20)
        Me.optAddSerieToChart.StyleController = Me.lcDatasource
        Me.optAddSerieToChart.TabIndex = 3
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
        Me.grpDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.itemNeuesDiagramm, Me.itemAddSerieToChart, Me.leerDatasource})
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
        'itemNeuesDiagramm
        '
        Me.itemNeuesDiagramm.Control = Me.optNeuesDiagramm
        Me.itemNeuesDiagramm.Location = New System.Drawing.Point(0, 50)
        Me.itemNeuesDiagramm.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNeuesDiagramm.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNeuesDiagramm.Name = "itemNeuesDiagramm"
        Me.itemNeuesDiagramm.Size = New System.Drawing.Size(556, 25)
        Me.itemNeuesDiagramm.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNeuesDiagramm.TextVisible = False
        '
        'itemAddSerieToChart
        '
        Me.itemAddSerieToChart.Control = Me.optAddSerieToChart
        Me.itemAddSerieToChart.Location = New System.Drawing.Point(0, 75)
        Me.itemAddSerieToChart.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAddSerieToChart.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAddSerieToChart.Name = "itemAddSerieToChart"
        Me.itemAddSerieToChart.Size = New System.Drawing.Size(556, 25)
        Me.itemAddSerieToChart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAddSerieToChart.TextVisible = False
        '
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 100)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(556, 121)
        '
        'Page_Rasterfrequenz
        '
        Me.Page_Rasterfrequenz.Controls.Add(Me.lcRasterfrequenz)
        Me.Page_Rasterfrequenz.DescriptionText = "Legen Sie die Parameter für die Auswertung fest."
        Me.Page_Rasterfrequenz.Name = "Page_Rasterfrequenz"
        Me.Page_Rasterfrequenz.Size = New System.Drawing.Size(600, 281)
        Me.Page_Rasterfrequenz.Text = "Rasterfrequenzberechnung"
        '
        'lcRasterfrequenz
        '
        Me.lcRasterfrequenz.Controls.Add(Me.cboBundesland)
        Me.lcRasterfrequenz.Controls.Add(Me.cboArtenTyp)
        Me.lcRasterfrequenz.Controls.Add(Me.cboRasterIntersectsMode)
        Me.lcRasterfrequenz.Controls.Add(Me.txtStartZeitraum1)
        Me.lcRasterfrequenz.Controls.Add(Me.txtStartZeitraum2)
        Me.lcRasterfrequenz.Controls.Add(Me.txtStartZeitraum3)
        Me.lcRasterfrequenz.Controls.Add(Me.txtStartZeitraum4)
        Me.lcRasterfrequenz.Controls.Add(Me.chkJoinSynonymeRasterfrequenz)
        Me.lcRasterfrequenz.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcRasterfrequenz.Location = New System.Drawing.Point(0, 0)
        Me.lcRasterfrequenz.Name = "lcRasterfrequenz"
        Me.lcRasterfrequenz.Root = Me.rootRasterfrequenz
        Me.lcRasterfrequenz.Size = New System.Drawing.Size(600, 281)
        Me.lcRasterfrequenz.TabIndex = 0
        Me.lcRasterfrequenz.Text = "lcRasterfrequenz"
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Bundesland, dessen Raster für die Berechnung verwendet wird."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Location = New System.Drawing.Point(163, 38)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(411, 21)
        Me.cboBundesland.TabIndex = 0
        '
        'cboArtenTyp
        '
        Me.cboArtenTyp.AccessibleDescription = "Ebene, auf der die Arten zusammengefasst werden."
        Me.cboArtenTyp.AccessibleName = "Auswertungsebene"
        Me.cboArtenTyp.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboArtenTyp.Location = New System.Drawing.Point(163, 63)
        Me.cboArtenTyp.Name = "cboArtenTyp"
        Me.cboArtenTyp.SelectOnFocus = True
        Me.cboArtenTyp.Size = New System.Drawing.Size(411, 21)
        Me.cboArtenTyp.TabIndex = 1
        '
        'cboRasterIntersectsMode
        '
        Me.cboRasterIntersectsMode.AccessibleDescription = "Legt fest, welche Raster als getroffen gelten."
        Me.cboRasterIntersectsMode.AccessibleName = "Rasterzuordnung"
        Me.cboRasterIntersectsMode.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboRasterIntersectsMode.Location = New System.Drawing.Point(163, 88)
        Me.cboRasterIntersectsMode.Name = "cboRasterIntersectsMode"
        Me.cboRasterIntersectsMode.SelectOnFocus = True
        Me.cboRasterIntersectsMode.Size = New System.Drawing.Size(411, 21)
        Me.cboRasterIntersectsMode.TabIndex = 2
        '
        'txtStartZeitraum1
        '
        Me.txtStartZeitraum1.AccessibleDescription = "Erstes Jahr des ersten Auswertungszeitraums."
        Me.txtStartZeitraum1.AccessibleName = "Startjahr Zeitraum 1"
        Me.txtStartZeitraum1.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum1.AllowedChars = "0123456789"
        Me.txtStartZeitraum1.Location = New System.Drawing.Point(163, 113)
        Me.txtStartZeitraum1.MaxLength = 4
        Me.txtStartZeitraum1.Name = "txtStartZeitraum1"
        Me.txtStartZeitraum1.SelectOnFocus = True
        Me.txtStartZeitraum1.Size = New System.Drawing.Size(411, 21)
        Me.txtStartZeitraum1.TabIndex = 3
        Me.txtStartZeitraum1.Value = ""
        '
        'txtStartZeitraum2
        '
        Me.txtStartZeitraum2.AccessibleDescription = "Erstes Jahr des zweiten Auswertungszeitraums."
        Me.txtStartZeitraum2.AccessibleName = "Startjahr Zeitraum 2"
        Me.txtStartZeitraum2.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum2.AllowedChars = "0123456789"
        Me.txtStartZeitraum2.Location = New System.Drawing.Point(163, 138)
        Me.txtStartZeitraum2.MaxLength = 4
        Me.txtStartZeitraum2.Name = "txtStartZeitraum2"
        Me.txtStartZeitraum2.SelectOnFocus = True
        Me.txtStartZeitraum2.Size = New System.Drawing.Size(411, 21)
        Me.txtStartZeitraum2.TabIndex = 4
        Me.txtStartZeitraum2.Value = ""
        '
        'txtStartZeitraum3
        '
        Me.txtStartZeitraum3.AccessibleDescription = "Erstes Jahr des dritten Auswertungszeitraums."
        Me.txtStartZeitraum3.AccessibleName = "Startjahr Zeitraum 3"
        Me.txtStartZeitraum3.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum3.AllowedChars = "0123456789"
        Me.txtStartZeitraum3.Location = New System.Drawing.Point(163, 163)
        Me.txtStartZeitraum3.MaxLength = 4
        Me.txtStartZeitraum3.Name = "txtStartZeitraum3"
        Me.txtStartZeitraum3.SelectOnFocus = True
        Me.txtStartZeitraum3.Size = New System.Drawing.Size(411, 21)
        Me.txtStartZeitraum3.TabIndex = 5
        Me.txtStartZeitraum3.Value = ""
        '
        'txtStartZeitraum4
        '
        Me.txtStartZeitraum4.AccessibleDescription = "Erstes Jahr des vierten Auswertungszeitraums."
        Me.txtStartZeitraum4.AccessibleName = "Startjahr Zeitraum 4"
        Me.txtStartZeitraum4.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartZeitraum4.AllowedChars = "0123456789"
        Me.txtStartZeitraum4.Location = New System.Drawing.Point(163, 188)
        Me.txtStartZeitraum4.MaxLength = 4
        Me.txtStartZeitraum4.Name = "txtStartZeitraum4"
        Me.txtStartZeitraum4.SelectOnFocus = True
        Me.txtStartZeitraum4.Size = New System.Drawing.Size(411, 21)
        Me.txtStartZeitraum4.TabIndex = 6
        Me.txtStartZeitraum4.Value = ""
        '
        'chkJoinSynonymeRasterfrequenz
        '
        Me.chkJoinSynonymeRasterfrequenz.AccessibleDescription = "Zählt Synonyme zur gültigen Art."
        Me.chkJoinSynonymeRasterfrequenz.AccessibleName = "Synonyme zusammenfassen"
        Me.chkJoinSynonymeRasterfrequenz.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkJoinSynonymeRasterfrequenz.Location = New System.Drawing.Point(26, 213)
        Me.chkJoinSynonymeRasterfrequenz.Name = "chkJoinSynonymeRasterfrequenz"
        Me.chkJoinSynonymeRasterfrequenz.Properties.Caption = "&Synonyme mit gültigen Arten zusammenfassen"
        Me.chkJoinSynonymeRasterfrequenz.Size = New System.Drawing.Size(548, 20)
        Me.chkJoinSynonymeRasterfrequenz.StyleController = Me.lcRasterfrequenz
        Me.chkJoinSynonymeRasterfrequenz.TabIndex = 7
        '
        'rootRasterfrequenz
        '
        Me.rootRasterfrequenz.GroupBordersVisible = False
        Me.rootRasterfrequenz.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRasterfrequenz})
        Me.rootRasterfrequenz.Name = "rootRasterfrequenz"
        Me.rootRasterfrequenz.Size = New System.Drawing.Size(600, 281)
        Me.rootRasterfrequenz.TextVisible = False
        '
        'grpRasterfrequenz
        '
        Me.grpRasterfrequenz.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBundesland, Me.itemArtenTyp, Me.itemRasterIntersectsMode, Me.itemStartZeitraum1, Me.itemStartZeitraum2, Me.itemStartZeitraum3, Me.itemStartZeitraum4, Me.itemJoinSynonymeRasterfrequenz, Me.leerRasterfrequenz})
        Me.grpRasterfrequenz.Location = New System.Drawing.Point(0, 0)
        Me.grpRasterfrequenz.Name = "grpRasterfrequenz"
        Me.grpRasterfrequenz.Size = New System.Drawing.Size(580, 261)
        Me.grpRasterfrequenz.Text = "Parameterwerte Rasterfrequenzberechnung"
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(0, 0)
        Me.itemBundesland.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBundesland.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(556, 25)
        Me.itemBundesland.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBundesland.Text = "&Bundesland"
        '
        'itemArtenTyp
        '
        Me.itemArtenTyp.Control = Me.cboArtenTyp
        Me.itemArtenTyp.Location = New System.Drawing.Point(0, 25)
        Me.itemArtenTyp.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemArtenTyp.MinSize = New System.Drawing.Size(54, 25)
        Me.itemArtenTyp.Name = "itemArtenTyp"
        Me.itemArtenTyp.Size = New System.Drawing.Size(556, 25)
        Me.itemArtenTyp.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemArtenTyp.Text = "&Auswertungsebene"
        '
        'itemRasterIntersectsMode
        '
        Me.itemRasterIntersectsMode.Control = Me.cboRasterIntersectsMode
        Me.itemRasterIntersectsMode.Location = New System.Drawing.Point(0, 50)
        Me.itemRasterIntersectsMode.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRasterIntersectsMode.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRasterIntersectsMode.Name = "itemRasterIntersectsMode"
        Me.itemRasterIntersectsMode.Size = New System.Drawing.Size(556, 25)
        Me.itemRasterIntersectsMode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRasterIntersectsMode.Text = "&Rasterzuordnung"
        '
        'itemStartZeitraum1
        '
        Me.itemStartZeitraum1.Control = Me.txtStartZeitraum1
        Me.itemStartZeitraum1.Location = New System.Drawing.Point(0, 75)
        Me.itemStartZeitraum1.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStartZeitraum1.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStartZeitraum1.Name = "itemStartZeitraum1"
        Me.itemStartZeitraum1.Size = New System.Drawing.Size(556, 25)
        Me.itemStartZeitraum1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStartZeitraum1.Text = "Startjahr Zeitraum &1"
        '
        'itemStartZeitraum2
        '
        Me.itemStartZeitraum2.Control = Me.txtStartZeitraum2
        Me.itemStartZeitraum2.Location = New System.Drawing.Point(0, 100)
        Me.itemStartZeitraum2.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStartZeitraum2.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStartZeitraum2.Name = "itemStartZeitraum2"
        Me.itemStartZeitraum2.Size = New System.Drawing.Size(556, 25)
        Me.itemStartZeitraum2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStartZeitraum2.Text = "Startjahr Zeitraum &2"
        '
        'itemStartZeitraum3
        '
        Me.itemStartZeitraum3.Control = Me.txtStartZeitraum3
        Me.itemStartZeitraum3.Location = New System.Drawing.Point(0, 125)
        Me.itemStartZeitraum3.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStartZeitraum3.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStartZeitraum3.Name = "itemStartZeitraum3"
        Me.itemStartZeitraum3.Size = New System.Drawing.Size(556, 25)
        Me.itemStartZeitraum3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStartZeitraum3.Text = "Startjahr Zeitraum &3"
        '
        'itemStartZeitraum4
        '
        Me.itemStartZeitraum4.Control = Me.txtStartZeitraum4
        Me.itemStartZeitraum4.Location = New System.Drawing.Point(0, 150)
        Me.itemStartZeitraum4.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStartZeitraum4.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStartZeitraum4.Name = "itemStartZeitraum4"
        Me.itemStartZeitraum4.Size = New System.Drawing.Size(556, 25)
        Me.itemStartZeitraum4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStartZeitraum4.Text = "Startjahr Zeitraum &4"
        '
        'itemJoinSynonymeRasterfrequenz
        '
        Me.itemJoinSynonymeRasterfrequenz.Control = Me.chkJoinSynonymeRasterfrequenz
        Me.itemJoinSynonymeRasterfrequenz.Location = New System.Drawing.Point(0, 175)
        Me.itemJoinSynonymeRasterfrequenz.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJoinSynonymeRasterfrequenz.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJoinSynonymeRasterfrequenz.Name = "itemJoinSynonymeRasterfrequenz"
        Me.itemJoinSynonymeRasterfrequenz.Size = New System.Drawing.Size(556, 25)
        Me.itemJoinSynonymeRasterfrequenz.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJoinSynonymeRasterfrequenz.TextVisible = False
        '
        'leerRasterfrequenz
        '
        Me.leerRasterfrequenz.AllowHotTrack = False
        Me.leerRasterfrequenz.Location = New System.Drawing.Point(0, 200)
        Me.leerRasterfrequenz.Name = "leerRasterfrequenz"
        Me.leerRasterfrequenz.Size = New System.Drawing.Size(556, 21)
        '
        'Page_GroupList
        '
        Me.Page_GroupList.Controls.Add(Me.lcGroupList)
        Me.Page_GroupList.DescriptionText = "Legen Sie hier die auszugebenden Felder für die Auswertung fest."
        Me.Page_GroupList.Name = "Page_GroupList"
        Me.Page_GroupList.Size = New System.Drawing.Size(600, 281)
        Me.Page_GroupList.Text = "Ausgabeoptionen"
        '
        'lcGroupList
        '
        Me.lcGroupList.Controls.Add(Me.chkAutor)
        Me.lcGroupList.Controls.Add(Me.chkArtengruppe)
        Me.lcGroupList.Controls.Add(Me.chkFamily)
        Me.lcGroupList.Controls.Add(Me.chkSystemCode)
        Me.lcGroupList.Controls.Add(Me.chkEuring)
        Me.lcGroupList.Controls.Add(Me.chkSchutzstatus)
        Me.lcGroupList.Controls.Add(Me.chkSysCode)
        Me.lcGroupList.Controls.Add(Me.chkBeobachter)
        Me.lcGroupList.Controls.Add(Me.chkHerkunft)
        Me.lcGroupList.Controls.Add(Me.chkReproduktion)
        Me.lcGroupList.Controls.Add(Me.chkQuartiertyp)
        Me.lcGroupList.Controls.Add(Me.chkNachweisdaten)
        Me.lcGroupList.Controls.Add(Me.chkNachweisjahre)
        Me.lcGroupList.Controls.Add(Me.chkLetzterFund)
        Me.lcGroupList.Controls.Add(Me.chkPullus)
        Me.lcGroupList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcGroupList.Location = New System.Drawing.Point(0, 0)
        Me.lcGroupList.Name = "lcGroupList"
        Me.lcGroupList.Root = Me.rootGroupList
        Me.lcGroupList.Size = New System.Drawing.Size(600, 281)
        Me.lcGroupList.TabIndex = 0
        Me.lcGroupList.Text = "lcGroupList"
        '
        'chkAutor
        '
        Me.chkAutor.AccessibleDescription = "Gibt den Autor der Art aus."
        Me.chkAutor.AccessibleName = "Autor"
        Me.chkAutor.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkAutor.Location = New System.Drawing.Point(26, 38)
        Me.chkAutor.Name = "chkAutor"
        Me.chkAutor.Properties.Caption = "&Autor"
        Me.chkAutor.Size = New System.Drawing.Size(264, 20)
        Me.chkAutor.StyleController = Me.lcGroupList
        Me.chkAutor.TabIndex = 0
        '
        'chkArtengruppe
        '
        Me.chkArtengruppe.AccessibleDescription = "Gibt die Artengruppe aus."
        Me.chkArtengruppe.AccessibleName = "Artengruppe"
        Me.chkArtengruppe.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkArtengruppe.Location = New System.Drawing.Point(26, 63)
        Me.chkArtengruppe.Name = "chkArtengruppe"
        Me.chkArtengruppe.Properties.Caption = "Arten&gruppe"
        Me.chkArtengruppe.Size = New System.Drawing.Size(264, 20)
        Me.chkArtengruppe.StyleController = Me.lcGroupList
        Me.chkArtengruppe.TabIndex = 1
        '
        'chkFamily
        '
        Me.chkFamily.AccessibleDescription = "Gibt die Familie aus."
        Me.chkFamily.AccessibleName = "Familie"
        Me.chkFamily.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkFamily.Location = New System.Drawing.Point(26, 88)
        Me.chkFamily.Name = "chkFamily"
        Me.chkFamily.Properties.Caption = "&Familie"
        Me.chkFamily.Size = New System.Drawing.Size(264, 20)
        Me.chkFamily.StyleController = Me.lcGroupList
        Me.chkFamily.TabIndex = 2
        '
        'chkSystemCode
        '
        Me.chkSystemCode.AccessibleDescription = "Gibt den System-Code aus."
        Me.chkSystemCode.AccessibleName = "System-Code"
        Me.chkSystemCode.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkSystemCode.Location = New System.Drawing.Point(26, 113)
        Me.chkSystemCode.Name = "chkSystemCode"
        Me.chkSystemCode.Properties.Caption = "&System-Code"
        Me.chkSystemCode.Size = New System.Drawing.Size(264, 20)
        Me.chkSystemCode.StyleController = Me.lcGroupList
        Me.chkSystemCode.TabIndex = 3
        '
        'chkEuring
        '
        Me.chkEuring.AccessibleDescription = "Gibt den Euring-Code aus."
        Me.chkEuring.AccessibleName = "Euring"
        Me.chkEuring.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkEuring.Location = New System.Drawing.Point(26, 138)
        Me.chkEuring.Name = "chkEuring"
        Me.chkEuring.Properties.Caption = "&Euring"
        Me.chkEuring.Size = New System.Drawing.Size(264, 20)
        Me.chkEuring.StyleController = Me.lcGroupList
        Me.chkEuring.TabIndex = 4
        '
        'chkSchutzstatus
        '
        Me.chkSchutzstatus.AccessibleDescription = "Gibt den Schutzstatus aus."
        Me.chkSchutzstatus.AccessibleName = "Schutzstatus"
        Me.chkSchutzstatus.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkSchutzstatus.Location = New System.Drawing.Point(26, 163)
        Me.chkSchutzstatus.Name = "chkSchutzstatus"
        Me.chkSchutzstatus.Properties.Caption = "Sch&utzstatus"
        Me.chkSchutzstatus.Size = New System.Drawing.Size(264, 20)
        Me.chkSchutzstatus.StyleController = Me.lcGroupList
        Me.chkSchutzstatus.TabIndex = 5
        '
        'chkSysCode
        '
        Me.chkSysCode.AccessibleDescription = "Gibt den SysCode aus."
        Me.chkSysCode.AccessibleName = "SysCode"
        Me.chkSysCode.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkSysCode.Location = New System.Drawing.Point(26, 188)
        Me.chkSysCode.Name = "chkSysCode"
        Me.chkSysCode.Properties.Caption = "Sys&Code"
        Me.chkSysCode.Size = New System.Drawing.Size(264, 20)
        Me.chkSysCode.StyleController = Me.lcGroupList
        Me.chkSysCode.TabIndex = 6
        '
        'chkBeobachter
        '
        Me.chkBeobachter.AccessibleDescription = "Gibt den Beobachter aus."
        Me.chkBeobachter.AccessibleName = "Beobachter"
        Me.chkBeobachter.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBeobachter.Location = New System.Drawing.Point(310, 38)
        Me.chkBeobachter.Name = "chkBeobachter"
        Me.chkBeobachter.Properties.Caption = "&Beobachter"
        Me.chkBeobachter.Size = New System.Drawing.Size(264, 20)
        Me.chkBeobachter.StyleController = Me.lcGroupList
        Me.chkBeobachter.TabIndex = 7
        '
        'chkHerkunft
        '
        Me.chkHerkunft.AccessibleDescription = "Gibt die Herkunft aus."
        Me.chkHerkunft.AccessibleName = "Herkunft"
        Me.chkHerkunft.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkHerkunft.Location = New System.Drawing.Point(310, 63)
        Me.chkHerkunft.Name = "chkHerkunft"
        Me.chkHerkunft.Properties.Caption = "&Herkunft"
        Me.chkHerkunft.Size = New System.Drawing.Size(264, 20)
        Me.chkHerkunft.StyleController = Me.lcGroupList
        Me.chkHerkunft.TabIndex = 8
        '
        'chkReproduktion
        '
        Me.chkReproduktion.AccessibleDescription = "Gibt die Reproduktion aus."
        Me.chkReproduktion.AccessibleName = "Reproduktion"
        Me.chkReproduktion.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkReproduktion.Location = New System.Drawing.Point(310, 88)
        Me.chkReproduktion.Name = "chkReproduktion"
        Me.chkReproduktion.Properties.Caption = "&Reproduktion"
        Me.chkReproduktion.Size = New System.Drawing.Size(264, 20)
        Me.chkReproduktion.StyleController = Me.lcGroupList
        Me.chkReproduktion.TabIndex = 9
        '
        'chkQuartiertyp
        '
        Me.chkQuartiertyp.AccessibleDescription = "Gibt den Quartiertyp aus."
        Me.chkQuartiertyp.AccessibleName = "Quartiertyp"
        Me.chkQuartiertyp.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkQuartiertyp.Location = New System.Drawing.Point(310, 113)
        Me.chkQuartiertyp.Name = "chkQuartiertyp"
        Me.chkQuartiertyp.Properties.Caption = "&Quartiertyp"
        Me.chkQuartiertyp.Size = New System.Drawing.Size(264, 20)
        Me.chkQuartiertyp.StyleController = Me.lcGroupList
        Me.chkQuartiertyp.TabIndex = 10
        '
        'chkNachweisdaten
        '
        Me.chkNachweisdaten.AccessibleDescription = "Gibt die Nachweisdaten aus."
        Me.chkNachweisdaten.AccessibleName = "Nachweisdaten"
        Me.chkNachweisdaten.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkNachweisdaten.Location = New System.Drawing.Point(310, 138)
        Me.chkNachweisdaten.Name = "chkNachweisdaten"
        Me.chkNachweisdaten.Properties.Caption = "&Nachweisdaten"
        Me.chkNachweisdaten.Size = New System.Drawing.Size(264, 20)
        Me.chkNachweisdaten.StyleController = Me.lcGroupList
        Me.chkNachweisdaten.TabIndex = 11
        '
        'chkNachweisjahre
        '
        Me.chkNachweisjahre.AccessibleDescription = "Gibt die Nachweisjahre aus."
        Me.chkNachweisjahre.AccessibleName = "Nachweisjahre"
        Me.chkNachweisjahre.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkNachweisjahre.Location = New System.Drawing.Point(310, 163)
        Me.chkNachweisjahre.Name = "chkNachweisjahre"
        Me.chkNachweisjahre.Properties.Caption = "Nachweis&jahre"
        Me.chkNachweisjahre.Size = New System.Drawing.Size(264, 20)
        Me.chkNachweisjahre.StyleController = Me.lcGroupList
        Me.chkNachweisjahre.TabIndex = 12
        '
        'chkLetzterFund
        '
        Me.chkLetzterFund.AccessibleDescription = "Gibt den letzten Fund aus."
        Me.chkLetzterFund.AccessibleName = "Letzter Fund"
        Me.chkLetzterFund.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkLetzterFund.Location = New System.Drawing.Point(310, 188)
        Me.chkLetzterFund.Name = "chkLetzterFund"
        Me.chkLetzterFund.Properties.Caption = "&Letzter Fund"
        Me.chkLetzterFund.Size = New System.Drawing.Size(264, 20)
        Me.chkLetzterFund.StyleController = Me.lcGroupList
        Me.chkLetzterFund.TabIndex = 13
        '
        'chkPullus
        '
        Me.chkPullus.AccessibleDescription = "Gibt die Anzahl der Pulli aus."
        Me.chkPullus.AccessibleName = "Anzahl Pullus"
        Me.chkPullus.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkPullus.Location = New System.Drawing.Point(310, 213)
        Me.chkPullus.Name = "chkPullus"
        Me.chkPullus.Properties.Caption = "An&zahl (Pullus)"
        Me.chkPullus.Size = New System.Drawing.Size(264, 20)
        Me.chkPullus.StyleController = Me.lcGroupList
        Me.chkPullus.TabIndex = 14
        '
        'rootGroupList
        '
        Me.rootGroupList.GroupBordersVisible = False
        Me.rootGroupList.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGroupList})
        Me.rootGroupList.Name = "rootGroupList"
        Me.rootGroupList.Size = New System.Drawing.Size(600, 281)
        Me.rootGroupList.TextVisible = False
        '
        'grpGroupList
        '
        Me.grpGroupList.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFelderLinks, Me.grpFelderRechts})
        Me.grpGroupList.Location = New System.Drawing.Point(0, 0)
        Me.grpGroupList.Name = "grpGroupList"
        Me.grpGroupList.Size = New System.Drawing.Size(580, 261)
        Me.grpGroupList.Text = "Auszugebende Felder"
        '
        'grpFelderLinks
        '
        Me.grpFelderLinks.GroupBordersVisible = False
        Me.grpFelderLinks.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAutor, Me.itemArtengruppe, Me.itemFamily, Me.itemSystemCode, Me.itemEuring, Me.itemSchutzstatus, Me.itemSysCode, Me.leerFelderLinks})
        Me.grpFelderLinks.Location = New System.Drawing.Point(0, 0)
        Me.grpFelderLinks.Name = "grpFelderLinks"
        Me.grpFelderLinks.Size = New System.Drawing.Size(278, 221)
        Me.grpFelderLinks.TextVisible = False
        '
        'itemAutor
        '
        Me.itemAutor.Control = Me.chkAutor
        Me.itemAutor.Location = New System.Drawing.Point(0, 0)
        Me.itemAutor.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAutor.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAutor.Name = "itemAutor"
        Me.itemAutor.Size = New System.Drawing.Size(278, 25)
        Me.itemAutor.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAutor.TextVisible = False
        '
        'itemArtengruppe
        '
        Me.itemArtengruppe.Control = Me.chkArtengruppe
        Me.itemArtengruppe.Location = New System.Drawing.Point(0, 25)
        Me.itemArtengruppe.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemArtengruppe.MinSize = New System.Drawing.Size(54, 25)
        Me.itemArtengruppe.Name = "itemArtengruppe"
        Me.itemArtengruppe.Size = New System.Drawing.Size(278, 25)
        Me.itemArtengruppe.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemArtengruppe.TextVisible = False
        '
        'itemFamily
        '
        Me.itemFamily.Control = Me.chkFamily
        Me.itemFamily.Location = New System.Drawing.Point(0, 50)
        Me.itemFamily.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFamily.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFamily.Name = "itemFamily"
        Me.itemFamily.Size = New System.Drawing.Size(278, 25)
        Me.itemFamily.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFamily.TextVisible = False
        '
        'itemSystemCode
        '
        Me.itemSystemCode.Control = Me.chkSystemCode
        Me.itemSystemCode.Location = New System.Drawing.Point(0, 75)
        Me.itemSystemCode.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSystemCode.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSystemCode.Name = "itemSystemCode"
        Me.itemSystemCode.Size = New System.Drawing.Size(278, 25)
        Me.itemSystemCode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSystemCode.TextVisible = False
        '
        'itemEuring
        '
        Me.itemEuring.Control = Me.chkEuring
        Me.itemEuring.Location = New System.Drawing.Point(0, 100)
        Me.itemEuring.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEuring.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEuring.Name = "itemEuring"
        Me.itemEuring.Size = New System.Drawing.Size(278, 25)
        Me.itemEuring.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEuring.TextVisible = False
        '
        'itemSchutzstatus
        '
        Me.itemSchutzstatus.Control = Me.chkSchutzstatus
        Me.itemSchutzstatus.Location = New System.Drawing.Point(0, 125)
        Me.itemSchutzstatus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSchutzstatus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSchutzstatus.Name = "itemSchutzstatus"
        Me.itemSchutzstatus.Size = New System.Drawing.Size(278, 25)
        Me.itemSchutzstatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSchutzstatus.TextVisible = False
        '
        'itemSysCode
        '
        Me.itemSysCode.Control = Me.chkSysCode
        Me.itemSysCode.Location = New System.Drawing.Point(0, 150)
        Me.itemSysCode.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSysCode.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSysCode.Name = "itemSysCode"
        Me.itemSysCode.Size = New System.Drawing.Size(278, 25)
        Me.itemSysCode.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSysCode.TextVisible = False
        '
        'leerFelderLinks
        '
        Me.leerFelderLinks.AllowHotTrack = False
        Me.leerFelderLinks.Location = New System.Drawing.Point(0, 175)
        Me.leerFelderLinks.Name = "leerFelderLinks"
        Me.leerFelderLinks.Size = New System.Drawing.Size(278, 46)
        '
        'grpFelderRechts
        '
        Me.grpFelderRechts.GroupBordersVisible = False
        Me.grpFelderRechts.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeobachter, Me.itemHerkunft, Me.itemReproduktion, Me.itemQuartiertyp, Me.itemNachweisdaten, Me.itemNachweisjahre, Me.itemLetzterFund, Me.itemPullus})
        Me.grpFelderRechts.Location = New System.Drawing.Point(278, 0)
        Me.grpFelderRechts.Name = "grpFelderRechts"
        Me.grpFelderRechts.Size = New System.Drawing.Size(278, 221)
        Me.grpFelderRechts.TextVisible = False
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.chkBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemBeobachter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeobachter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(278, 25)
        Me.itemBeobachter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeobachter.TextVisible = False
        '
        'itemHerkunft
        '
        Me.itemHerkunft.Control = Me.chkHerkunft
        Me.itemHerkunft.Location = New System.Drawing.Point(0, 25)
        Me.itemHerkunft.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHerkunft.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHerkunft.Name = "itemHerkunft"
        Me.itemHerkunft.Size = New System.Drawing.Size(278, 25)
        Me.itemHerkunft.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHerkunft.TextVisible = False
        '
        'itemReproduktion
        '
        Me.itemReproduktion.Control = Me.chkReproduktion
        Me.itemReproduktion.Location = New System.Drawing.Point(0, 50)
        Me.itemReproduktion.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemReproduktion.MinSize = New System.Drawing.Size(54, 25)
        Me.itemReproduktion.Name = "itemReproduktion"
        Me.itemReproduktion.Size = New System.Drawing.Size(278, 25)
        Me.itemReproduktion.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemReproduktion.TextVisible = False
        '
        'itemQuartiertyp
        '
        Me.itemQuartiertyp.Control = Me.chkQuartiertyp
        Me.itemQuartiertyp.Location = New System.Drawing.Point(0, 75)
        Me.itemQuartiertyp.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemQuartiertyp.MinSize = New System.Drawing.Size(54, 25)
        Me.itemQuartiertyp.Name = "itemQuartiertyp"
        Me.itemQuartiertyp.Size = New System.Drawing.Size(278, 25)
        Me.itemQuartiertyp.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemQuartiertyp.TextVisible = False
        '
        'itemNachweisdaten
        '
        Me.itemNachweisdaten.Control = Me.chkNachweisdaten
        Me.itemNachweisdaten.Location = New System.Drawing.Point(0, 100)
        Me.itemNachweisdaten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNachweisdaten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNachweisdaten.Name = "itemNachweisdaten"
        Me.itemNachweisdaten.Size = New System.Drawing.Size(278, 25)
        Me.itemNachweisdaten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNachweisdaten.TextVisible = False
        '
        'itemNachweisjahre
        '
        Me.itemNachweisjahre.Control = Me.chkNachweisjahre
        Me.itemNachweisjahre.Location = New System.Drawing.Point(0, 125)
        Me.itemNachweisjahre.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNachweisjahre.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNachweisjahre.Name = "itemNachweisjahre"
        Me.itemNachweisjahre.Size = New System.Drawing.Size(278, 25)
        Me.itemNachweisjahre.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNachweisjahre.TextVisible = False
        '
        'itemLetzterFund
        '
        Me.itemLetzterFund.Control = Me.chkLetzterFund
        Me.itemLetzterFund.Location = New System.Drawing.Point(0, 150)
        Me.itemLetzterFund.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemLetzterFund.MinSize = New System.Drawing.Size(54, 25)
        Me.itemLetzterFund.Name = "itemLetzterFund"
        Me.itemLetzterFund.Size = New System.Drawing.Size(278, 25)
        Me.itemLetzterFund.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLetzterFund.TextVisible = False
        '
        'itemPullus
        '
        Me.itemPullus.Control = Me.chkPullus
        Me.itemPullus.Location = New System.Drawing.Point(0, 175)
        Me.itemPullus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPullus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPullus.Name = "itemPullus"
        Me.itemPullus.Size = New System.Drawing.Size(278, 46)
        Me.itemPullus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPullus.TextVisible = False
        '
        'Page_GroupListOptions
        '
        Me.Page_GroupListOptions.Controls.Add(Me.lcGroupListOptions)
        Me.Page_GroupListOptions.DescriptionText = "Legen Sie hier weitere Optionen fest."
        Me.Page_GroupListOptions.Name = "Page_GroupListOptions"
        Me.Page_GroupListOptions.Size = New System.Drawing.Size(600, 281)
        Me.Page_GroupListOptions.Text = "Weitere Optionen"
        '
        'lcGroupListOptions
        '
        Me.lcGroupListOptions.Controls.Add(Me.chkJoinSynonymeGroupList)
        Me.lcGroupListOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcGroupListOptions.Location = New System.Drawing.Point(0, 0)
        Me.lcGroupListOptions.Name = "lcGroupListOptions"
        Me.lcGroupListOptions.Root = Me.rootGroupListOptions
        Me.lcGroupListOptions.Size = New System.Drawing.Size(600, 281)
        Me.lcGroupListOptions.TabIndex = 0
        Me.lcGroupListOptions.Text = "lcGroupListOptions"
        '
        'chkJoinSynonymeGroupList
        '
        Me.chkJoinSynonymeGroupList.AccessibleDescription = "Zählt Synonyme zur gültigen Art."
        Me.chkJoinSynonymeGroupList.AccessibleName = "Synonyme zusammenfassen"
        Me.chkJoinSynonymeGroupList.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkJoinSynonymeGroupList.Location = New System.Drawing.Point(26, 38)
        Me.chkJoinSynonymeGroupList.Name = "chkJoinSynonymeGroupList"
        Me.chkJoinSynonymeGroupList.Properties.Caption = "&Synonyme mit gültigen Arten zusammenfassen"
        Me.chkJoinSynonymeGroupList.Size = New System.Drawing.Size(548, 20)
        Me.chkJoinSynonymeGroupList.StyleController = Me.lcGroupListOptions
        Me.chkJoinSynonymeGroupList.TabIndex = 0
        '
        'rootGroupListOptions
        '
        Me.rootGroupListOptions.GroupBordersVisible = False
        Me.rootGroupListOptions.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGroupListOptions})
        Me.rootGroupListOptions.Name = "rootGroupListOptions"
        Me.rootGroupListOptions.Size = New System.Drawing.Size(600, 281)
        Me.rootGroupListOptions.TextVisible = False
        '
        'grpGroupListOptions
        '
        Me.grpGroupListOptions.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJoinSynonymeGroupList, Me.leerGroupListOptions})
        Me.grpGroupListOptions.Location = New System.Drawing.Point(0, 0)
        Me.grpGroupListOptions.Name = "grpGroupListOptions"
        Me.grpGroupListOptions.Size = New System.Drawing.Size(580, 261)
        Me.grpGroupListOptions.Text = "Optionen"
        '
        'itemJoinSynonymeGroupList
        '
        Me.itemJoinSynonymeGroupList.Control = Me.chkJoinSynonymeGroupList
        Me.itemJoinSynonymeGroupList.Location = New System.Drawing.Point(0, 0)
        Me.itemJoinSynonymeGroupList.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJoinSynonymeGroupList.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJoinSynonymeGroupList.Name = "itemJoinSynonymeGroupList"
        Me.itemJoinSynonymeGroupList.Size = New System.Drawing.Size(556, 25)
        Me.itemJoinSynonymeGroupList.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJoinSynonymeGroupList.TextVisible = False
        '
        'leerGroupListOptions
        '
        Me.leerGroupListOptions.AllowHotTrack = False
        Me.leerGroupListOptions.Location = New System.Drawing.Point(0, 25)
        Me.leerGroupListOptions.Name = "leerGroupListOptions"
        Me.leerGroupListOptions.Size = New System.Drawing.Size(556, 196)
        '
        'Page_RasterAuswertung
        '
        Me.Page_RasterAuswertung.Controls.Add(Me.lcRasterAuswertung)
        Me.Page_RasterAuswertung.DescriptionText = "Legen Sie die Parameter für die Auswertung fest."
        Me.Page_RasterAuswertung.Name = "Page_RasterAuswertung"
        Me.Page_RasterAuswertung.Size = New System.Drawing.Size(600, 281)
        Me.Page_RasterAuswertung.Text = "Rasterauswertung"
        '
        'lcRasterAuswertung
        '
        Me.lcRasterAuswertung.Controls.Add(Me.cboRaster_Raster)
        Me.lcRasterAuswertung.Controls.Add(Me.cboRasterGenauigkeit_Raster)
        Me.lcRasterAuswertung.Controls.Add(Me.cboBundesland_Raster)
        Me.lcRasterAuswertung.Controls.Add(Me.chkJoinSynonymeRasterliste)
        Me.lcRasterAuswertung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcRasterAuswertung.Location = New System.Drawing.Point(0, 0)
        Me.lcRasterAuswertung.Name = "lcRasterAuswertung"
        Me.lcRasterAuswertung.Root = Me.rootRasterAuswertung
        Me.lcRasterAuswertung.Size = New System.Drawing.Size(600, 281)
        Me.lcRasterAuswertung.TabIndex = 0
        Me.lcRasterAuswertung.Text = "lcRasterAuswertung"
        '
        'cboRaster_Raster
        '
        Me.cboRaster_Raster.AccessibleDescription = "Rastersystem, nach dem ausgewertet wird."
        Me.cboRaster_Raster.AccessibleName = "Raster"
        Me.cboRaster_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboRaster_Raster.Location = New System.Drawing.Point(115, 38)
        Me.cboRaster_Raster.Name = "cboRaster_Raster"
        Me.cboRaster_Raster.SelectOnFocus = True
        Me.cboRaster_Raster.Size = New System.Drawing.Size(459, 21)
        Me.cboRaster_Raster.TabIndex = 0
        '
        'cboRasterGenauigkeit_Raster
        '
        Me.cboRasterGenauigkeit_Raster.AccessibleDescription = "Feinheit des Rasters."
        Me.cboRasterGenauigkeit_Raster.AccessibleName = "Rasterweite"
        Me.cboRasterGenauigkeit_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboRasterGenauigkeit_Raster.Location = New System.Drawing.Point(115, 63)
        Me.cboRasterGenauigkeit_Raster.Name = "cboRasterGenauigkeit_Raster"
        Me.cboRasterGenauigkeit_Raster.SelectOnFocus = True
        Me.cboRasterGenauigkeit_Raster.Size = New System.Drawing.Size(459, 21)
        Me.cboRasterGenauigkeit_Raster.TabIndex = 1
        '
        'cboBundesland_Raster
        '
        Me.cboBundesland_Raster.AccessibleDescription = "Bundesland, dessen Raster verwendet wird."
        Me.cboBundesland_Raster.AccessibleName = "Bundesland"
        Me.cboBundesland_Raster.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBundesland_Raster.IsLabelVisible = False
        Me.cboBundesland_Raster.Location = New System.Drawing.Point(115, 88)
        Me.cboBundesland_Raster.Name = "cboBundesland_Raster"
        Me.cboBundesland_Raster.Size = New System.Drawing.Size(459, 21)
        Me.cboBundesland_Raster.TabIndex = 2
        '
        'chkJoinSynonymeRasterliste
        '
        Me.chkJoinSynonymeRasterliste.AccessibleDescription = "Zählt Synonyme zur gültigen Art."
        Me.chkJoinSynonymeRasterliste.AccessibleName = "Synonyme zusammenfassen"
        Me.chkJoinSynonymeRasterliste.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkJoinSynonymeRasterliste.Location = New System.Drawing.Point(26, 113)
        Me.chkJoinSynonymeRasterliste.Name = "chkJoinSynonymeRasterliste"
        Me.chkJoinSynonymeRasterliste.Properties.Caption = "&Synonyme mit gültigen Arten zusammenfassen"
        Me.chkJoinSynonymeRasterliste.Size = New System.Drawing.Size(548, 20)
        Me.chkJoinSynonymeRasterliste.StyleController = Me.lcRasterAuswertung
        Me.chkJoinSynonymeRasterliste.TabIndex = 3
        '
        'rootRasterAuswertung
        '
        Me.rootRasterAuswertung.GroupBordersVisible = False
        Me.rootRasterAuswertung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpRasterAuswertung})
        Me.rootRasterAuswertung.Name = "rootRasterAuswertung"
        Me.rootRasterAuswertung.Size = New System.Drawing.Size(600, 281)
        Me.rootRasterAuswertung.TextVisible = False
        '
        'grpRasterAuswertung
        '
        Me.grpRasterAuswertung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemRaster_Raster, Me.itemRasterGenauigkeit_Raster, Me.itemBundesland_Raster, Me.itemJoinSynonymeRasterliste, Me.leerRasterAuswertung})
        Me.grpRasterAuswertung.Location = New System.Drawing.Point(0, 0)
        Me.grpRasterAuswertung.Name = "grpRasterAuswertung"
        Me.grpRasterAuswertung.Size = New System.Drawing.Size(580, 261)
        Me.grpRasterAuswertung.Text = "Parameterwerte Rasterauswertung"
        '
        'itemRaster_Raster
        '
        Me.itemRaster_Raster.Control = Me.cboRaster_Raster
        Me.itemRaster_Raster.Location = New System.Drawing.Point(0, 0)
        Me.itemRaster_Raster.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRaster_Raster.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRaster_Raster.Name = "itemRaster_Raster"
        Me.itemRaster_Raster.Size = New System.Drawing.Size(556, 25)
        Me.itemRaster_Raster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRaster_Raster.Text = "&Raster"
        '
        'itemRasterGenauigkeit_Raster
        '
        Me.itemRasterGenauigkeit_Raster.Control = Me.cboRasterGenauigkeit_Raster
        Me.itemRasterGenauigkeit_Raster.Location = New System.Drawing.Point(0, 25)
        Me.itemRasterGenauigkeit_Raster.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemRasterGenauigkeit_Raster.MinSize = New System.Drawing.Size(54, 25)
        Me.itemRasterGenauigkeit_Raster.Name = "itemRasterGenauigkeit_Raster"
        Me.itemRasterGenauigkeit_Raster.Size = New System.Drawing.Size(556, 25)
        Me.itemRasterGenauigkeit_Raster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemRasterGenauigkeit_Raster.Text = "Raster&weite"
        '
        'itemBundesland_Raster
        '
        Me.itemBundesland_Raster.Control = Me.cboBundesland_Raster
        Me.itemBundesland_Raster.Location = New System.Drawing.Point(0, 50)
        Me.itemBundesland_Raster.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBundesland_Raster.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBundesland_Raster.Name = "itemBundesland_Raster"
        Me.itemBundesland_Raster.Size = New System.Drawing.Size(556, 25)
        Me.itemBundesland_Raster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBundesland_Raster.Text = "&Bundesland"
        '
        'itemJoinSynonymeRasterliste
        '
        Me.itemJoinSynonymeRasterliste.Control = Me.chkJoinSynonymeRasterliste
        Me.itemJoinSynonymeRasterliste.Location = New System.Drawing.Point(0, 75)
        Me.itemJoinSynonymeRasterliste.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJoinSynonymeRasterliste.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJoinSynonymeRasterliste.Name = "itemJoinSynonymeRasterliste"
        Me.itemJoinSynonymeRasterliste.Size = New System.Drawing.Size(556, 25)
        Me.itemJoinSynonymeRasterliste.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJoinSynonymeRasterliste.TextVisible = False
        '
        'leerRasterAuswertung
        '
        Me.leerRasterAuswertung.AllowHotTrack = False
        Me.leerRasterAuswertung.Location = New System.Drawing.Point(0, 100)
        Me.leerRasterAuswertung.Name = "leerRasterAuswertung"
        Me.leerRasterAuswertung.Size = New System.Drawing.Size(556, 121)
        '
        'Page_Orogramm
        '
        Me.Page_Orogramm.Controls.Add(Me.lcOrogramm)
        Me.Page_Orogramm.DescriptionText = "Legen Sie die Parameter für die Auswertung fest."
        Me.Page_Orogramm.Name = "Page_Orogramm"
        Me.Page_Orogramm.Size = New System.Drawing.Size(600, 281)
        Me.Page_Orogramm.Text = "Orogramm"
        '
        'lcOrogramm
        '
        Me.lcOrogramm.Controls.Add(Me.txtMinHeight)
        Me.lcOrogramm.Controls.Add(Me.txtMaxHeight)
        Me.lcOrogramm.Controls.Add(Me.txtStepHeight)
        Me.lcOrogramm.Controls.Add(Me.chkHeightShowLower)
        Me.lcOrogramm.Controls.Add(Me.chkHeightShowHeigher)
        Me.lcOrogramm.Controls.Add(Me.chkHeightShowNoValue)
        Me.lcOrogramm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOrogramm.Location = New System.Drawing.Point(0, 0)
        Me.lcOrogramm.Name = "lcOrogramm"
        Me.lcOrogramm.Root = Me.rootOrogramm
        Me.lcOrogramm.Size = New System.Drawing.Size(600, 281)
        Me.lcOrogramm.TabIndex = 0
        Me.lcOrogramm.Text = "lcOrogramm"
        '
        'txtMinHeight
        '
        Me.txtMinHeight.AccessibleDescription = "Höhe, ab der die Auswertung beginnt."
        Me.txtMinHeight.AccessibleName = "Starthöhe"
        Me.txtMinHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMinHeight.AllowedChars = "0123456789"
        Me.txtMinHeight.Location = New System.Drawing.Point(84, 38)
        Me.txtMinHeight.MaxLength = 4
        Me.txtMinHeight.Name = "txtMinHeight"
        Me.txtMinHeight.SelectOnFocus = True
        Me.txtMinHeight.Size = New System.Drawing.Size(490, 21)
        Me.txtMinHeight.TabIndex = 0
        Me.txtMinHeight.Value = ""
        '
        'txtMaxHeight
        '
        Me.txtMaxHeight.AccessibleDescription = "Höhe, bis zu der die Auswertung reicht."
        Me.txtMaxHeight.AccessibleName = "Endhöhe"
        Me.txtMaxHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtMaxHeight.AllowedChars = "0123456789"
        Me.txtMaxHeight.Location = New System.Drawing.Point(84, 63)
        Me.txtMaxHeight.MaxLength = 4
        Me.txtMaxHeight.Name = "txtMaxHeight"
        Me.txtMaxHeight.SelectOnFocus = True
        Me.txtMaxHeight.Size = New System.Drawing.Size(490, 21)
        Me.txtMaxHeight.TabIndex = 1
        Me.txtMaxHeight.Value = ""
        '
        'txtStepHeight
        '
        Me.txtStepHeight.AccessibleDescription = "Abstand der Höhenstufen."
        Me.txtStepHeight.AccessibleName = "Abstufung"
        Me.txtStepHeight.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStepHeight.AllowedChars = "0123456789"
        Me.txtStepHeight.Location = New System.Drawing.Point(84, 88)
        Me.txtStepHeight.MaxLength = 4
        Me.txtStepHeight.Name = "txtStepHeight"
        Me.txtStepHeight.SelectOnFocus = True
        Me.txtStepHeight.Size = New System.Drawing.Size(490, 21)
        Me.txtStepHeight.TabIndex = 2
        Me.txtStepHeight.Value = ""
        '
        'chkHeightShowLower
        '
        Me.chkHeightShowLower.AccessibleDescription = "Zeigt auch Beobachtungen unterhalb der Starthöhe."
        Me.chkHeightShowLower.AccessibleName = "Werte unterhalb anzeigen"
        Me.chkHeightShowLower.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkHeightShowLower.Location = New System.Drawing.Point(26, 113)
        Me.chkHeightShowLower.Name = "chkHeightShowLower"
        Me.chkHeightShowLower.Properties.Caption = "Werte &unterhalb der Starthöhe anzeigen"
        Me.chkHeightShowLower.Size = New System.Drawing.Size(548, 20)
        Me.chkHeightShowLower.StyleController = Me.lcOrogramm
        Me.chkHeightShowLower.TabIndex = 3
        '
        'chkHeightShowHeigher
        '
        Me.chkHeightShowHeigher.AccessibleDescription = "Zeigt auch Beobachtungen oberhalb der Endhöhe."
        Me.chkHeightShowHeigher.AccessibleName = "Werte oberhalb anzeigen"
        Me.chkHeightShowHeigher.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkHeightShowHeigher.Location = New System.Drawing.Point(26, 138)
        Me.chkHeightShowHeigher.Name = "chkHeightShowHeigher"
        Me.chkHeightShowHeigher.Properties.Caption = "Werte &oberhalb der Endhöhe anzeigen"
        Me.chkHeightShowHeigher.Size = New System.Drawing.Size(548, 20)
        Me.chkHeightShowHeigher.StyleController = Me.lcOrogramm
        Me.chkHeightShowHeigher.TabIndex = 4
        '
        'chkHeightShowNoValue
        '
        Me.chkHeightShowNoValue.AccessibleDescription = "Zeigt auch Beobachtungen ohne Höhenangabe."
        Me.chkHeightShowNoValue.AccessibleName = "Beobachtungen ohne Höhenangabe anzeigen"
        Me.chkHeightShowNoValue.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkHeightShowNoValue.Location = New System.Drawing.Point(26, 163)
        Me.chkHeightShowNoValue.Name = "chkHeightShowNoValue"
        Me.chkHeightShowNoValue.Properties.Caption = "&Beobachtungen ohne Höhenangabe anzeigen"
        Me.chkHeightShowNoValue.Size = New System.Drawing.Size(548, 20)
        Me.chkHeightShowNoValue.StyleController = Me.lcOrogramm
        Me.chkHeightShowNoValue.TabIndex = 5
        '
        'rootOrogramm
        '
        Me.rootOrogramm.GroupBordersVisible = False
        Me.rootOrogramm.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOrogramm})
        Me.rootOrogramm.Name = "rootOrogramm"
        Me.rootOrogramm.Size = New System.Drawing.Size(600, 281)
        Me.rootOrogramm.TextVisible = False
        '
        'grpOrogramm
        '
        Me.grpOrogramm.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMinHeight, Me.itemMaxHeight, Me.itemStepHeight, Me.itemHeightShowLower, Me.itemHeightShowHeigher, Me.itemHeightShowNoValue, Me.leerOrogramm})
        Me.grpOrogramm.Location = New System.Drawing.Point(0, 0)
        Me.grpOrogramm.Name = "grpOrogramm"
        Me.grpOrogramm.Size = New System.Drawing.Size(580, 261)
        Me.grpOrogramm.Text = "Parameterwerte Orogramm"
        '
        'itemMinHeight
        '
        Me.itemMinHeight.Control = Me.txtMinHeight
        Me.itemMinHeight.Location = New System.Drawing.Point(0, 0)
        Me.itemMinHeight.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMinHeight.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMinHeight.Name = "itemMinHeight"
        Me.itemMinHeight.Size = New System.Drawing.Size(556, 25)
        Me.itemMinHeight.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMinHeight.Text = "&Starthöhe"
        '
        'itemMaxHeight
        '
        Me.itemMaxHeight.Control = Me.txtMaxHeight
        Me.itemMaxHeight.Location = New System.Drawing.Point(0, 25)
        Me.itemMaxHeight.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemMaxHeight.MinSize = New System.Drawing.Size(54, 25)
        Me.itemMaxHeight.Name = "itemMaxHeight"
        Me.itemMaxHeight.Size = New System.Drawing.Size(556, 25)
        Me.itemMaxHeight.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemMaxHeight.Text = "&Endhöhe"
        '
        'itemStepHeight
        '
        Me.itemStepHeight.Control = Me.txtStepHeight
        Me.itemStepHeight.Location = New System.Drawing.Point(0, 50)
        Me.itemStepHeight.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStepHeight.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStepHeight.Name = "itemStepHeight"
        Me.itemStepHeight.Size = New System.Drawing.Size(556, 25)
        Me.itemStepHeight.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStepHeight.Text = "&Abstufung"
        '
        'itemHeightShowLower
        '
        Me.itemHeightShowLower.Control = Me.chkHeightShowLower
        Me.itemHeightShowLower.Location = New System.Drawing.Point(0, 75)
        Me.itemHeightShowLower.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHeightShowLower.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHeightShowLower.Name = "itemHeightShowLower"
        Me.itemHeightShowLower.Size = New System.Drawing.Size(556, 25)
        Me.itemHeightShowLower.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHeightShowLower.TextVisible = False
        '
        'itemHeightShowHeigher
        '
        Me.itemHeightShowHeigher.Control = Me.chkHeightShowHeigher
        Me.itemHeightShowHeigher.Location = New System.Drawing.Point(0, 100)
        Me.itemHeightShowHeigher.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHeightShowHeigher.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHeightShowHeigher.Name = "itemHeightShowHeigher"
        Me.itemHeightShowHeigher.Size = New System.Drawing.Size(556, 25)
        Me.itemHeightShowHeigher.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHeightShowHeigher.TextVisible = False
        '
        'itemHeightShowNoValue
        '
        Me.itemHeightShowNoValue.Control = Me.chkHeightShowNoValue
        Me.itemHeightShowNoValue.Location = New System.Drawing.Point(0, 125)
        Me.itemHeightShowNoValue.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemHeightShowNoValue.MinSize = New System.Drawing.Size(54, 25)
        Me.itemHeightShowNoValue.Name = "itemHeightShowNoValue"
        Me.itemHeightShowNoValue.Size = New System.Drawing.Size(556, 25)
        Me.itemHeightShowNoValue.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHeightShowNoValue.TextVisible = False
        '
        'leerOrogramm
        '
        Me.leerOrogramm.AllowHotTrack = False
        Me.leerOrogramm.Location = New System.Drawing.Point(0, 150)
        Me.leerOrogramm.Name = "leerOrogramm"
        Me.leerOrogramm.Size = New System.Drawing.Size(556, 71)
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.Controls.Add(Me.lcShapeFile)
        Me.Page_ShapeFile.DescriptionText = "Legen Sie hier die Polygon-Shape-Datei mit den Geometriedaten fest. Legen Sie auß" &
    "erdem fest, welches Attributfeld für die Elementauswahl verwendet werden soll."
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(600, 281)
        Me.Page_ShapeFile.Text = "Polygon-Shape-Datei auswählen"
        '
        'lcShapeFile
        '
        Me.lcShapeFile.Controls.Add(Me.txtShapeFile)
        Me.lcShapeFile.Controls.Add(Me.cboEPSGShape)
        Me.lcShapeFile.Controls.Add(Me.txtShapeField)
        Me.lcShapeFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.lcShapeFile.Name = "lcShapeFile"
        Me.lcShapeFile.Root = Me.rootShapeFile
        Me.lcShapeFile.Size = New System.Drawing.Size(600, 281)
        Me.lcShapeFile.TabIndex = 0
        Me.lcShapeFile.Text = "lcShapeFile"
        '
        'txtShapeFile
        '
        Me.txtShapeFile.AccessibleDescription = "Polygon-Shape-Datei mit den Geometriedaten."
        Me.txtShapeFile.AccessibleName = "Polygon-Shape-Datei"
        Me.txtShapeFile.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtShapeFile.AllowedChars = ""
        Me.txtShapeFile.ButtonToolTip = "Öffnet die Dateiauswahl."
        Me.txtShapeFile.Location = New System.Drawing.Point(141, 38)
        Me.txtShapeFile.MaxLength = 0
        Me.txtShapeFile.Name = "txtShapeFile"
        Me.txtShapeFile.SelectOnFocus = True
        Me.txtShapeFile.Size = New System.Drawing.Size(433, 21)
        Me.txtShapeFile.TabIndex = 0
        Me.txtShapeFile.Value = ""
        '
        'cboEPSGShape
        '
        Me.cboEPSGShape.AccessibleDescription = "Referenzsystem, in dem die Koordinaten der Shape-Datei vorliegen."
        Me.cboEPSGShape.AccessibleName = "Referenzsystem"
        Me.cboEPSGShape.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboEPSGShape.Location = New System.Drawing.Point(141, 63)
        Me.cboEPSGShape.Name = "cboEPSGShape"
        Me.cboEPSGShape.Size = New System.Drawing.Size(433, 21)
        Me.cboEPSGShape.TabIndex = 1
        '
        'txtShapeField
        '
        Me.txtShapeField.AccessibleDescription = "Attributfeld, über das die Elemente ausgewählt werden."
        Me.txtShapeField.AccessibleName = "Attributfeld"
        Me.txtShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtShapeField.AllowedChars = ""
        Me.txtShapeField.IsReadOnly = True
        Me.txtShapeField.Location = New System.Drawing.Point(141, 88)
        Me.txtShapeField.Name = "txtShapeField"
        Me.txtShapeField.SelectOnFocus = True
        Me.txtShapeField.Size = New System.Drawing.Size(433, 21)
        Me.txtShapeField.TabIndex = 2
        Me.txtShapeField.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'rootShapeFile
        '
        Me.rootShapeFile.GroupBordersVisible = False
        Me.rootShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpShapeFile})
        Me.rootShapeFile.Name = "rootShapeFile"
        Me.rootShapeFile.Size = New System.Drawing.Size(600, 281)
        Me.rootShapeFile.TextVisible = False
        '
        'grpShapeFile
        '
        Me.grpShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFile, Me.itemEPSGShape, Me.itemShapeField, Me.leerShapeFile})
        Me.grpShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.grpShapeFile.Name = "grpShapeFile"
        Me.grpShapeFile.Size = New System.Drawing.Size(580, 261)
        Me.grpShapeFile.Text = "Shape-Datei"
        '
        'itemShapeFile
        '
        Me.itemShapeFile.Control = Me.txtShapeFile
        Me.itemShapeFile.Location = New System.Drawing.Point(0, 0)
        Me.itemShapeFile.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemShapeFile.MinSize = New System.Drawing.Size(54, 25)
        Me.itemShapeFile.Name = "itemShapeFile"
        Me.itemShapeFile.Size = New System.Drawing.Size(556, 25)
        Me.itemShapeFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeFile.Text = "Polygon-&Shape-Datei"
        '
        'itemEPSGShape
        '
        Me.itemEPSGShape.Control = Me.cboEPSGShape
        Me.itemEPSGShape.Location = New System.Drawing.Point(0, 25)
        Me.itemEPSGShape.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEPSGShape.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEPSGShape.Name = "itemEPSGShape"
        Me.itemEPSGShape.Size = New System.Drawing.Size(556, 25)
        Me.itemEPSGShape.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEPSGShape.Text = "&Referenzsystem"
        '
        'itemShapeField
        '
        Me.itemShapeField.Control = Me.txtShapeField
        Me.itemShapeField.Location = New System.Drawing.Point(0, 50)
        Me.itemShapeField.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemShapeField.MinSize = New System.Drawing.Size(54, 25)
        Me.itemShapeField.Name = "itemShapeField"
        Me.itemShapeField.Size = New System.Drawing.Size(556, 25)
        Me.itemShapeField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeField.Text = "&Attributfeld"
        '
        'leerShapeFile
        '
        Me.leerShapeFile.AllowHotTrack = False
        Me.leerShapeFile.Location = New System.Drawing.Point(0, 75)
        Me.leerShapeFile.Name = "leerShapeFile"
        Me.leerShapeFile.Size = New System.Drawing.Size(556, 146)
        '
        'Page_ShapeElements
        '
        Me.Page_ShapeElements.Controls.Add(Me.lcShapeElements)
        Me.Page_ShapeElements.DescriptionText = "Legen Sie hier fest, welche Elemente der Polygon-Shape-Datei verwendet werden sol" &
    "len."
        Me.Page_ShapeElements.Name = "Page_ShapeElements"
        Me.Page_ShapeElements.Size = New System.Drawing.Size(600, 281)
        Me.Page_ShapeElements.Text = "Elemente der Shape-Datei auswählen"
        '
        'lcShapeElements
        '
        Me.lcShapeElements.Controls.Add(Me.lstGebietsliste_ShapeElements)
        Me.lcShapeElements.Controls.Add(Me.lblShapeElementsStatus)
        Me.lcShapeElements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcShapeElements.Location = New System.Drawing.Point(0, 0)
        Me.lcShapeElements.Name = "lcShapeElements"
        Me.lcShapeElements.Root = Me.rootShapeElements
        Me.lcShapeElements.Size = New System.Drawing.Size(600, 281)
        Me.lcShapeElements.TabIndex = 0
        Me.lcShapeElements.Text = "lcShapeElements"
        '
        'lstGebietsliste_ShapeElements
        '
        Me.lstGebietsliste_ShapeElements.AccessibleDescription = "Elemente der Shape-Datei, die ausgewertet werden."
        Me.lstGebietsliste_ShapeElements.AccessibleName = "Elemente"
        Me.lstGebietsliste_ShapeElements.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstGebietsliste_ShapeElements.CheckOnClick = True
        Me.lstGebietsliste_ShapeElements.Location = New System.Drawing.Point(26, 68)
        Me.lstGebietsliste_ShapeElements.Name = "lstGebietsliste_ShapeElements"
        Me.lstGebietsliste_ShapeElements.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstGebietsliste_ShapeElements.Size = New System.Drawing.Size(548, 316)
        Me.lstGebietsliste_ShapeElements.StyleController = Me.lcShapeElements
        Me.lstGebietsliste_ShapeElements.TabIndex = 2
        '
        'lblShapeElementsStatus
        '
        Me.lblShapeElementsStatus.AccessibleDescription = "Zeigt, wie viele Elemente ausgewählt sind."
        Me.lblShapeElementsStatus.AccessibleName = "Auswahlstand der Elemente"
        Me.lblShapeElementsStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblShapeElementsStatus.Location = New System.Drawing.Point(26, 388)
        Me.lblShapeElementsStatus.Name = "lblShapeElementsStatus"
        Me.lblShapeElementsStatus.Size = New System.Drawing.Size(548, 13)
        Me.lblShapeElementsStatus.StyleController = Me.lcShapeElements
        Me.lblShapeElementsStatus.TabIndex = 3
        Me.lblShapeElementsStatus.Text = ""
        '
        'rootShapeElements
        '
        Me.rootShapeElements.GroupBordersVisible = False
        Me.rootShapeElements.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpShapeElements})
        Me.rootShapeElements.Name = "rootShapeElements"
        Me.rootShapeElements.Size = New System.Drawing.Size(600, 281)
        Me.rootShapeElements.TextVisible = False
        '
        'grpShapeElements
        '
        Me.grpShapeElements.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeElementsListe, Me.itemShapeElementsStatus})
        Me.grpShapeElements.Location = New System.Drawing.Point(0, 0)
        Me.grpShapeElements.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpShapeElements.Name = "grpShapeElements"
        Me.grpShapeElements.Size = New System.Drawing.Size(580, 261)
        Me.grpShapeElements.Text = "Elemente für die Auswertung auswählen"
        '
        'itemShapeElementsListe
        '
        Me.itemShapeElementsListe.Control = Me.lstGebietsliste_ShapeElements
        Me.itemShapeElementsListe.Location = New System.Drawing.Point(0, 0)
        Me.itemShapeElementsListe.Name = "itemShapeElementsListe"
        Me.itemShapeElementsListe.Size = New System.Drawing.Size(556, 174)
        Me.itemShapeElementsListe.TextVisible = False
        '
        'itemShapeElementsStatus
        '
        Me.itemShapeElementsStatus.Control = Me.lblShapeElementsStatus
        Me.itemShapeElementsStatus.Location = New System.Drawing.Point(0, 174)
        Me.itemShapeElementsStatus.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemShapeElementsStatus.MinSize = New System.Drawing.Size(54, 17)
        Me.itemShapeElementsStatus.Name = "itemShapeElementsStatus"
        Me.itemShapeElementsStatus.Size = New System.Drawing.Size(556, 17)
        Me.itemShapeElementsStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeElementsStatus.TextVisible = False
        '
        'Page_ShapeFields
        '
        Me.Page_ShapeFields.Controls.Add(Me.lcShapeFields)
        Me.Page_ShapeFields.DescriptionText = "Legen Sie fest, welche Attributfelder in die Auswertung einbezogen werden sollen" &
    "."
        Me.Page_ShapeFields.Name = "Page_ShapeFields"
        Me.Page_ShapeFields.Size = New System.Drawing.Size(600, 281)
        Me.Page_ShapeFields.Text = "Attributfelder auswählen"
        '
        'lcShapeFields
        '
        Me.lcShapeFields.Controls.Add(Me.lstGebietsliste_ShapeFields)
        Me.lcShapeFields.Controls.Add(Me.lblShapeFieldsStatus)
        Me.lcShapeFields.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcShapeFields.Location = New System.Drawing.Point(0, 0)
        Me.lcShapeFields.Name = "lcShapeFields"
        Me.lcShapeFields.Root = Me.rootShapeFields
        Me.lcShapeFields.Size = New System.Drawing.Size(600, 281)
        Me.lcShapeFields.TabIndex = 0
        Me.lcShapeFields.Text = "lcShapeFields"
        '
        'lstGebietsliste_ShapeFields
        '
        Me.lstGebietsliste_ShapeFields.AccessibleDescription = "Attributfelder der Shape-Datei, die in die Auswertung eingehen."
        Me.lstGebietsliste_ShapeFields.AccessibleName = "Attributfelder"
        Me.lstGebietsliste_ShapeFields.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstGebietsliste_ShapeFields.CheckOnClick = True
        Me.lstGebietsliste_ShapeFields.Location = New System.Drawing.Point(26, 68)
        Me.lstGebietsliste_ShapeFields.Name = "lstGebietsliste_ShapeFields"
        Me.lstGebietsliste_ShapeFields.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.lstGebietsliste_ShapeFields.Size = New System.Drawing.Size(548, 316)
        Me.lstGebietsliste_ShapeFields.StyleController = Me.lcShapeFields
        Me.lstGebietsliste_ShapeFields.TabIndex = 2
        '
        'lblShapeFieldsStatus
        '
        Me.lblShapeFieldsStatus.AccessibleDescription = "Zeigt, wie viele Attributfelder ausgewählt sind."
        Me.lblShapeFieldsStatus.AccessibleName = "Auswahlstand der Attributfelder"
        Me.lblShapeFieldsStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblShapeFieldsStatus.Location = New System.Drawing.Point(26, 388)
        Me.lblShapeFieldsStatus.Name = "lblShapeFieldsStatus"
        Me.lblShapeFieldsStatus.Size = New System.Drawing.Size(548, 13)
        Me.lblShapeFieldsStatus.StyleController = Me.lcShapeFields
        Me.lblShapeFieldsStatus.TabIndex = 3
        Me.lblShapeFieldsStatus.Text = ""
        '
        'rootShapeFields
        '
        Me.rootShapeFields.GroupBordersVisible = False
        Me.rootShapeFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpShapeFields})
        Me.rootShapeFields.Name = "rootShapeFields"
        Me.rootShapeFields.Size = New System.Drawing.Size(600, 281)
        Me.rootShapeFields.TextVisible = False
        '
        'grpShapeFields
        '
        Me.grpShapeFields.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFieldsListe, Me.itemShapeFieldsStatus})
        Me.grpShapeFields.Location = New System.Drawing.Point(0, 0)
        Me.grpShapeFields.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpShapeFields.Name = "grpShapeFields"
        Me.grpShapeFields.Size = New System.Drawing.Size(580, 261)
        Me.grpShapeFields.Text = "Attributfelder für die Auswertung"
        '
        'itemShapeFieldsListe
        '
        Me.itemShapeFieldsListe.Control = Me.lstGebietsliste_ShapeFields
        Me.itemShapeFieldsListe.Location = New System.Drawing.Point(0, 0)
        Me.itemShapeFieldsListe.Name = "itemShapeFieldsListe"
        Me.itemShapeFieldsListe.Size = New System.Drawing.Size(556, 174)
        Me.itemShapeFieldsListe.TextVisible = False
        '
        'itemShapeFieldsStatus
        '
        Me.itemShapeFieldsStatus.Control = Me.lblShapeFieldsStatus
        Me.itemShapeFieldsStatus.Location = New System.Drawing.Point(0, 174)
        Me.itemShapeFieldsStatus.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemShapeFieldsStatus.MinSize = New System.Drawing.Size(54, 17)
        Me.itemShapeFieldsStatus.Name = "itemShapeFieldsStatus"
        Me.itemShapeFieldsStatus.Size = New System.Drawing.Size(556, 17)
        Me.itemShapeFieldsStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeFieldsStatus.TextVisible = False
        '
        'frmAssiAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiAnalysis"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auswertung"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optNeuesDiagramm.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAddSerieToChart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNeuesDiagramm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddSerieToChart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Rasterfrequenz.ResumeLayout(False)
        CType(Me.lcRasterfrequenz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcRasterfrequenz.ResumeLayout(False)
        CType(Me.cboArtenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRasterIntersectsMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartZeitraum1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartZeitraum2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartZeitraum3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStartZeitraum4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJoinSynonymeRasterfrequenz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootRasterfrequenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRasterfrequenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtenTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterIntersectsMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartZeitraum1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartZeitraum2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartZeitraum3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartZeitraum4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJoinSynonymeRasterfrequenz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerRasterfrequenz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_GroupList.ResumeLayout(False)
        CType(Me.lcGroupList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcGroupList.ResumeLayout(False)
        CType(Me.chkAutor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArtengruppe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFamily.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSystemCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEuring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchutzstatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSysCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBeobachter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHerkunft.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReproduktion.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkQuartiertyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNachweisdaten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNachweisjahre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLetzterFund.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPullus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootGroupList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGroupList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelderLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAutor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtengruppe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFamily, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSystemCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEuring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSchutzstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSysCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFelderLinks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFelderRechts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHerkunft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemReproduktion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemQuartiertyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweisdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweisjahre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLetzterFund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPullus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_GroupListOptions.ResumeLayout(False)
        CType(Me.lcGroupListOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcGroupListOptions.ResumeLayout(False)
        CType(Me.chkJoinSynonymeGroupList.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootGroupListOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGroupListOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJoinSynonymeGroupList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerGroupListOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_RasterAuswertung.ResumeLayout(False)
        CType(Me.lcRasterAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcRasterAuswertung.ResumeLayout(False)
        CType(Me.cboRaster_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRasterGenauigkeit_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJoinSynonymeRasterliste.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootRasterAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpRasterAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRaster_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemRasterGenauigkeit_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland_Raster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJoinSynonymeRasterliste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerRasterAuswertung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Orogramm.ResumeLayout(False)
        CType(Me.lcOrogramm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOrogramm.ResumeLayout(False)
        CType(Me.txtMinHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaxHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStepHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHeightShowLower.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHeightShowHeigher.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHeightShowNoValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOrogramm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrogramm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMinHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMaxHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStepHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHeightShowLower, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHeightShowHeigher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHeightShowNoValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOrogramm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.lcShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcShapeFile.ResumeLayout(False)
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEPSGShape, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeElements.ResumeLayout(False)
        CType(Me.lcShapeElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcShapeElements.ResumeLayout(False)
        CType(Me.lstGebietsliste_ShapeElements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootShapeElements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpShapeElements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeElementsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeElementsStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFields.ResumeLayout(False)
        CType(Me.lcShapeFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcShapeFields.ResumeLayout(False)
        CType(Me.lstGebietsliste_ShapeFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootShapeFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpShapeFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeFieldsListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeFieldsStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
