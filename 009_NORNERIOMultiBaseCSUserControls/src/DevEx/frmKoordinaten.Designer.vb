Namespace DevEx
Partial Class frmKoordinaten
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_Verorten = New DevExpress.XtraWizard.WizardPage()
        TabEingabeart = New DevExpress.XtraBars.Navigation.TabPane()
        Page_Koordinaten = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        lcKoordinaten = New DevExpress.XtraLayout.LayoutControl()
        cboEPSG1 = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        txtRechtswert = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        txtHochwert = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        rootKoordinaten = New DevExpress.XtraLayout.LayoutControlGroup()
        grpKoordinaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemEPSG1 = New DevExpress.XtraLayout.LayoutControlItem()
        itemRechtswert = New DevExpress.XtraLayout.LayoutControlItem()
        itemHochwert = New DevExpress.XtraLayout.LayoutControlItem()
        leerKoordinaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_GeoKoordinaten = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        lcGeoKoordinaten = New DevExpress.XtraLayout.LayoutControl()
        cboEPSG2 = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        cboEingabeTyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        txtBreite = New DevExpress.XtraEditors.TextEdit()
        txtLaenge = New DevExpress.XtraEditors.TextEdit()
        cmdInsertCoordsFromClipboard = New DevExpress.XtraEditors.SimpleButton()
        cmdInsertCoordsFromLocation = New DevExpress.XtraEditors.SimpleButton()
        rootGeoKoordinaten = New DevExpress.XtraLayout.LayoutControlGroup()
        grpGeoKoordinaten = New DevExpress.XtraLayout.LayoutControlGroup()
        itemEPSG2 = New DevExpress.XtraLayout.LayoutControlItem()
        itemEingabeTyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemBreite = New DevExpress.XtraLayout.LayoutControlItem()
        itemLaenge = New DevExpress.XtraLayout.LayoutControlItem()
        itemClipboard = New DevExpress.XtraLayout.LayoutControlItem()
        itemLocation = New DevExpress.XtraLayout.LayoutControlItem()
        leerGeoKoordinaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_TK25Raster = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        lcTK25Raster = New DevExpress.XtraLayout.LayoutControl()
        txtTK25MTB = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        optTK25RasterKein = New DevExpress.XtraEditors.CheckEdit()
        optTK25RasterQuadrant = New DevExpress.XtraEditors.CheckEdit()
        cboTK25MTBQ = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        optTK25RasterRaster = New DevExpress.XtraEditors.CheckEdit()
        txtTK25Raster = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        optTK25RasterMinutenraster = New DevExpress.XtraEditors.CheckEdit()
        cboTK25MinutenrasterMTBQ = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        cboTK25MinutenRaster = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        cboTK25MinutenRasterModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        optTK25Mattfeld = New DevExpress.XtraEditors.CheckEdit()
        txtTK25Mattfeld = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        rootTK25Raster = New DevExpress.XtraLayout.LayoutControlGroup()
        grpTK25Raster = New DevExpress.XtraLayout.LayoutControlGroup()
        itemTK25MTB = New DevExpress.XtraLayout.LayoutControlItem()
        grpTK25Feinraster = New DevExpress.XtraLayout.LayoutControlGroup()
        itemTK25RasterKein = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25RasterQuadrant = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25MTBQ = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25RasterRaster = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25Raster = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25RasterMinutenraster = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25MinutenrasterMTBQ = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25MinutenRaster = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25MinutenRasterModus = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25Mattfeld = New DevExpress.XtraLayout.LayoutControlItem()
        itemTK25MattfeldWert = New DevExpress.XtraLayout.LayoutControlItem()
        leerTK25Raster = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_LAEARaster = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        lcLAEARaster = New DevExpress.XtraLayout.LayoutControl()
        txtLAEAValue = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        optLAEARasterKein = New DevExpress.XtraEditors.CheckEdit()
        optLAEARasterQuadrant = New DevExpress.XtraEditors.CheckEdit()
        cboLAEAQuadrant = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        optLAEARasterRaster = New DevExpress.XtraEditors.CheckEdit()
        txtLAEARaster = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        rootLAEARaster = New DevExpress.XtraLayout.LayoutControlGroup()
        grpLAEARaster = New DevExpress.XtraLayout.LayoutControlGroup()
        itemLAEAValue = New DevExpress.XtraLayout.LayoutControlItem()
        grpLAEAFeinraster = New DevExpress.XtraLayout.LayoutControlGroup()
        itemLAEARasterKein = New DevExpress.XtraLayout.LayoutControlItem()
        itemLAEARasterQuadrant = New DevExpress.XtraLayout.LayoutControlItem()
        itemLAEAQuadrant = New DevExpress.XtraLayout.LayoutControlItem()
        itemLAEARasterRaster = New DevExpress.XtraLayout.LayoutControlItem()
        itemLAEARaster = New DevExpress.XtraLayout.LayoutControlItem()
        leerLAEARaster = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_Verorten.SuspendLayout()
        CType(TabEingabeart, ComponentModel.ISupportInitialize).BeginInit()
        TabEingabeart.SuspendLayout()
        Page_Koordinaten.SuspendLayout()
        CType(lcKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        lcKoordinaten.SuspendLayout()
        CType(cboEPSG1, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRechtswert, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtHochwert, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG1, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemRechtswert, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemHochwert, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        Page_GeoKoordinaten.SuspendLayout()
        CType(lcGeoKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        lcGeoKoordinaten.SuspendLayout()
        CType(cboEPSG2, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboEingabeTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBreite.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtLaenge.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootGeoKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpGeoKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG2, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEingabeTyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBreite, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLaenge, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemClipboard, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLocation, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerGeoKoordinaten, ComponentModel.ISupportInitialize).BeginInit()
        Page_TK25Raster.SuspendLayout()
        CType(lcTK25Raster, ComponentModel.ISupportInitialize).BeginInit()
        lcTK25Raster.SuspendLayout()
        CType(txtTK25MTB, ComponentModel.ISupportInitialize).BeginInit()
        CType(optTK25RasterKein.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(optTK25RasterQuadrant.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTK25MTBQ, ComponentModel.ISupportInitialize).BeginInit()
        CType(optTK25RasterRaster.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTK25Raster, ComponentModel.ISupportInitialize).BeginInit()
        CType(optTK25RasterMinutenraster.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTK25MinutenrasterMTBQ, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTK25MinutenRaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboTK25MinutenRasterModus, ComponentModel.ISupportInitialize).BeginInit()
        CType(optTK25Mattfeld.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTK25Mattfeld, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootTK25Raster, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpTK25Raster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25MTB, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpTK25Feinraster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25RasterKein, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25RasterQuadrant, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25MTBQ, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25RasterRaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25Raster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25RasterMinutenraster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25MinutenrasterMTBQ, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25MinutenRaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25MinutenRasterModus, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25Mattfeld, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTK25MattfeldWert, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerTK25Raster, ComponentModel.ISupportInitialize).BeginInit()
        Page_LAEARaster.SuspendLayout()
        CType(lcLAEARaster, ComponentModel.ISupportInitialize).BeginInit()
        lcLAEARaster.SuspendLayout()
        CType(txtLAEAValue, ComponentModel.ISupportInitialize).BeginInit()
        CType(optLAEARasterKein.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(optLAEARasterQuadrant.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboLAEAQuadrant, ComponentModel.ISupportInitialize).BeginInit()
        CType(optLAEARasterRaster.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtLAEARaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootLAEARaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpLAEARaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLAEAValue, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpLAEAFeinraster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLAEARasterKein, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLAEARasterQuadrant, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLAEAQuadrant, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLAEARasterRaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemLAEARaster, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerLAEARaster, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent zum Verorten von Beobachtungspunkten."
        WizardControl.AccessibleName = "Verortungsassistent"
        WizardControl.Controls.Add(Page_Verorten)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_Verorten})
        WizardControl.Size = New Size(640, 480)
        WizardControl.TabIndex = 0
        ' 
        ' Page_Verorten
        ' 
        Page_Verorten.Controls.Add(TabEingabeart)
        Page_Verorten.DescriptionText = "Erfassen Sie Koordinaten, Geographische Koordinaten oder Rasterkoordinaten."
        Page_Verorten.Name = "Page_Verorten"
        Page_Verorten.Size = New Size(606, 313)
        Page_Verorten.Text = "Fundpunkt verorten"
        ' 
        ' TabEingabeart
        ' 
        TabEingabeart.AccessibleDescription = "Art der Ortsangabe wählen."
        TabEingabeart.AccessibleName = "Eingabeart"
        TabEingabeart.Controls.Add(Page_Koordinaten)
        TabEingabeart.Controls.Add(Page_GeoKoordinaten)
        TabEingabeart.Controls.Add(Page_TK25Raster)
        TabEingabeart.Controls.Add(Page_LAEARaster)
        TabEingabeart.Dock = DockStyle.Fill
        TabEingabeart.Location = New Point(0, 0)
        TabEingabeart.Name = "TabEingabeart"
        TabEingabeart.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Page_Koordinaten, Page_GeoKoordinaten, Page_TK25Raster, Page_LAEARaster})
        TabEingabeart.RegularSize = New Size(606, 313)
        TabEingabeart.SelectedPage = Page_Koordinaten
        TabEingabeart.Size = New Size(606, 313)
        TabEingabeart.TabIndex = 0
        TabEingabeart.Text = "TabEingabeart"
        ' 
        ' Page_Koordinaten
        ' 
        Page_Koordinaten.Caption = "Koordinaten"
        Page_Koordinaten.Controls.Add(lcKoordinaten)
        Page_Koordinaten.Name = "Page_Koordinaten"
        Page_Koordinaten.Padding = New Padding(0, 8, 0, 0)
        Page_Koordinaten.Size = New Size(604, 279)
        ' 
        ' lcKoordinaten
        ' 
        lcKoordinaten.Controls.Add(cboEPSG1)
        lcKoordinaten.Controls.Add(txtRechtswert)
        lcKoordinaten.Controls.Add(txtHochwert)
        lcKoordinaten.Dock = DockStyle.Fill
        lcKoordinaten.Location = New Point(0, 0)
        lcKoordinaten.Name = "lcKoordinaten"
        lcKoordinaten.Root = rootKoordinaten
        lcKoordinaten.Size = New Size(604, 279)
        lcKoordinaten.TabIndex = 0
        lcKoordinaten.Text = "lcKoordinaten"
        ' 
        ' cboEPSG1
        ' 
        cboEPSG1.AccessibleDescription = "Referenzsystem der eingegebenen Koordinaten."
        cboEPSG1.AccessibleName = "Referenzsystem"
        cboEPSG1.AllowedSystems = ""
        cboEPSG1.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
        cboEPSG1.Location = New Point(124, 12)
        cboEPSG1.Name = "cboEPSG1"
        cboEPSG1.NotAllowedSystems = ""
        cboEPSG1.Size = New Size(468, 22)
        cboEPSG1.TabIndex = 0
        ' 
        ' txtRechtswert
        ' 
          ' Element 'txtRechtswert.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        txtRechtswert.AccessibleDescription = "Rechtswert der Ortsangabe im gewählten Referenzsystem."
        txtRechtswert.AccessibleName = "Rechtswert"
        txtRechtswert.AccessibleRole = AccessibleRole.Text
        txtRechtswert.AllowedChars = "0123456789,."
        txtRechtswert.IsReadOnly = False
        txtRechtswert.Location = New Point(124, 38)
        txtRechtswert.MaxLength = 0
        txtRechtswert.Name = "txtRechtswert"
        txtRechtswert.SelectOnFocus = True
        txtRechtswert.Size = New Size(468, 22)
        txtRechtswert.TabIndex = 1
        ' 
        ' txtHochwert
        ' 
          ' Element 'txtHochwert.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        txtHochwert.AccessibleDescription = "Hochwert der Ortsangabe im gewählten Referenzsystem."
        txtHochwert.AccessibleName = "Hochwert"
        txtHochwert.AccessibleRole = AccessibleRole.Text
        txtHochwert.AllowedChars = "0123456789,."
        txtHochwert.IsReadOnly = False
        txtHochwert.Location = New Point(124, 64)
        txtHochwert.MaxLength = 0
        txtHochwert.Name = "txtHochwert"
        txtHochwert.SelectOnFocus = True
        txtHochwert.Size = New Size(468, 22)
        txtHochwert.TabIndex = 2
        ' 
        ' rootKoordinaten
        ' 
        rootKoordinaten.GroupBordersVisible = False
        rootKoordinaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpKoordinaten})
        rootKoordinaten.Name = "rootKoordinaten"
        rootKoordinaten.Size = New Size(604, 279)
        rootKoordinaten.TextVisible = False
        ' 
        ' grpKoordinaten
        ' 
        grpKoordinaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemEPSG1, itemRechtswert, itemHochwert, leerKoordinaten})
        grpKoordinaten.Location = New Point(0, 0)
        grpKoordinaten.Name = "grpKoordinaten"
        grpKoordinaten.Size = New Size(584, 259)
        grpKoordinaten.Text = "Koordinaten erfassen"
        ' 
        ' itemEPSG1
        ' 
        itemEPSG1.Control = cboEPSG1
        itemEPSG1.Location = New Point(0, 0)
        itemEPSG1.Name = "itemEPSG1"
        itemEPSG1.Size = New Size(560, 26)
        itemEPSG1.Text = "&Referenzsystem"
        ' 
        ' itemRechtswert
        ' 
        itemRechtswert.Control = txtRechtswert
        itemRechtswert.Location = New Point(0, 26)
        itemRechtswert.Name = "itemRechtswert"
        itemRechtswert.Size = New Size(560, 26)
        itemRechtswert.Text = "Rechtswert"
        ' 
        ' itemHochwert
        ' 
        itemHochwert.Control = txtHochwert
        itemHochwert.Location = New Point(0, 52)
        itemHochwert.Name = "itemHochwert"
        itemHochwert.Size = New Size(560, 26)
        itemHochwert.Text = "Hochwert"
        ' 
        ' leerKoordinaten
        ' 
        leerKoordinaten.AllowHotTrack = False
        leerKoordinaten.Location = New Point(0, 78)
        leerKoordinaten.Name = "leerKoordinaten"
        leerKoordinaten.Size = New Size(560, 157)
        ' 
        ' Page_GeoKoordinaten
        ' 
        Page_GeoKoordinaten.Caption = "Geographische Koordinaten"
        Page_GeoKoordinaten.Controls.Add(lcGeoKoordinaten)
        Page_GeoKoordinaten.Name = "Page_GeoKoordinaten"
        Page_GeoKoordinaten.Padding = New Padding(0, 8, 0, 0)
        Page_GeoKoordinaten.Size = New Size(604, 279)
        ' 
        ' lcGeoKoordinaten
        ' 
        lcGeoKoordinaten.Controls.Add(cboEPSG2)
        lcGeoKoordinaten.Controls.Add(cboEingabeTyp)
        lcGeoKoordinaten.Controls.Add(txtBreite)
        lcGeoKoordinaten.Controls.Add(txtLaenge)
        lcGeoKoordinaten.Controls.Add(cmdInsertCoordsFromClipboard)
        lcGeoKoordinaten.Controls.Add(cmdInsertCoordsFromLocation)
        lcGeoKoordinaten.Dock = DockStyle.Fill
        lcGeoKoordinaten.Location = New Point(0, 0)
        lcGeoKoordinaten.Name = "lcGeoKoordinaten"
        lcGeoKoordinaten.Root = rootGeoKoordinaten
        lcGeoKoordinaten.Size = New Size(604, 279)
        lcGeoKoordinaten.TabIndex = 0
        lcGeoKoordinaten.Text = "lcGeoKoordinaten"
        ' 
        ' cboEPSG2
        ' 
        cboEPSG2.AccessibleDescription = "Bezugssystem der geographischen Koordinaten."
        cboEPSG2.AccessibleName = "Referenzsystem"
        cboEPSG2.AllowedSystems = ""
        cboEPSG2.EPSG = NORNERIO.Standard.GIS.clsCoordinateSystems.eKnownEPSGSystems.Unbekannt
        cboEPSG2.Location = New Point(124, 12)
        cboEPSG2.Name = "cboEPSG2"
        cboEPSG2.NotAllowedSystems = ""
        cboEPSG2.Size = New Size(468, 22)
        cboEPSG2.TabIndex = 0
        ' 
        ' cboEingabeTyp
        ' 
          ' Element 'cboEingabeTyp.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        cboEingabeTyp.AccessibleDescription = "Notation, in der Breite und Länge eingegeben werden."
        cboEingabeTyp.AccessibleName = "Eingabe-Modus"
        cboEingabeTyp.AccessibleRole = AccessibleRole.ComboBox
        cboEingabeTyp.IsReadOnly = False
        cboEingabeTyp.Location = New Point(124, 38)
        cboEingabeTyp.Name = "cboEingabeTyp"
        cboEingabeTyp.Size = New Size(468, 22)
        cboEingabeTyp.TabIndex = 1
        ' 
        ' txtBreite
        ' 
        txtBreite.AccessibleDescription = "Geographische Breite in der gewählten Notation."
        txtBreite.AccessibleName = "Geographische Breite"
        txtBreite.Location = New Point(124, 64)
        txtBreite.Name = "txtBreite"
        txtBreite.Properties.Mask.EditMask = "### ° 00 ' 00 ''"
        txtBreite.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        txtBreite.Size = New Size(468, 22)
        txtBreite.StyleController = lcGeoKoordinaten
        txtBreite.TabIndex = 2
        ' 
        ' txtLaenge
        ' 
        txtLaenge.AccessibleDescription = "Geographische Länge in der gewählten Notation."
        txtLaenge.AccessibleName = "Geographische Länge"
        txtLaenge.Location = New Point(124, 90)
        txtLaenge.Name = "txtLaenge"
        txtLaenge.Properties.Mask.EditMask = "#### ° 00 ' 00 ''"
        txtLaenge.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Simple
        txtLaenge.Size = New Size(468, 22)
        txtLaenge.StyleController = lcGeoKoordinaten
        txtLaenge.TabIndex = 3
        ' 
        ' cmdInsertCoordsFromClipboard
        ' 
        cmdInsertCoordsFromClipboard.AccessibleDescription = "Übernimmt ein Koordinatenpaar aus der Zwischenablage."
        cmdInsertCoordsFromClipboard.AccessibleName = "Koordinaten aus Zwischenablage einfügen"
        cmdInsertCoordsFromClipboard.Location = New Point(12, 116)
        cmdInsertCoordsFromClipboard.Name = "cmdInsertCoordsFromClipboard"
        cmdInsertCoordsFromClipboard.Size = New Size(580, 22)
        cmdInsertCoordsFromClipboard.StyleController = lcGeoKoordinaten
        cmdInsertCoordsFromClipboard.TabIndex = 4
        cmdInsertCoordsFromClipboard.Text = "Koordinaten aus &Zwischenablage einfügen"
        ' 
        ' cmdInsertCoordsFromLocation
        ' 
        cmdInsertCoordsFromLocation.AccessibleDescription = "Übernimmt den aktuellen Gerätestandort als Koordinatenpaar."
        cmdInsertCoordsFromLocation.AccessibleName = "Aktuellen Standort übernehmen"
        cmdInsertCoordsFromLocation.Location = New Point(12, 142)
        cmdInsertCoordsFromLocation.Name = "cmdInsertCoordsFromLocation"
        cmdInsertCoordsFromLocation.Size = New Size(580, 22)
        cmdInsertCoordsFromLocation.StyleController = lcGeoKoordinaten
        cmdInsertCoordsFromLocation.TabIndex = 5
        cmdInsertCoordsFromLocation.Text = "Aktuellen &Standort übernehmen"
        ' 
        ' rootGeoKoordinaten
        ' 
        rootGeoKoordinaten.GroupBordersVisible = False
        rootGeoKoordinaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpGeoKoordinaten})
        rootGeoKoordinaten.Name = "rootGeoKoordinaten"
        rootGeoKoordinaten.Size = New Size(604, 279)
        rootGeoKoordinaten.TextVisible = False
        ' 
        ' grpGeoKoordinaten
        ' 
        grpGeoKoordinaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemEPSG2, itemEingabeTyp, itemBreite, itemLaenge, itemClipboard, itemLocation, leerGeoKoordinaten})
        grpGeoKoordinaten.Location = New Point(0, 0)
        grpGeoKoordinaten.Name = "grpGeoKoordinaten"
        grpGeoKoordinaten.Size = New Size(584, 259)
        grpGeoKoordinaten.Text = "Geographische Koordinaten erfassen"
        ' 
        ' itemEPSG2
        ' 
        itemEPSG2.Control = cboEPSG2
        itemEPSG2.Location = New Point(0, 0)
        itemEPSG2.Name = "itemEPSG2"
        itemEPSG2.Size = New Size(560, 26)
        itemEPSG2.Text = "R&eferenzsystem"
        ' 
        ' itemEingabeTyp
        ' 
        itemEingabeTyp.Control = cboEingabeTyp
        itemEingabeTyp.Location = New Point(0, 26)
        itemEingabeTyp.Name = "itemEingabeTyp"
        itemEingabeTyp.Size = New Size(560, 26)
        itemEingabeTyp.Text = "Eingabe-&Modus"
        ' 
        ' itemBreite
        ' 
        itemBreite.Control = txtBreite
        itemBreite.Location = New Point(0, 52)
        itemBreite.Name = "itemBreite"
        itemBreite.Size = New Size(560, 26)
        itemBreite.Text = "Geogr. &Breite"
        ' 
        ' itemLaenge
        ' 
        itemLaenge.Control = txtLaenge
        itemLaenge.Location = New Point(0, 78)
        itemLaenge.Name = "itemLaenge"
        itemLaenge.Size = New Size(560, 26)
        itemLaenge.Text = "Geogr. &Länge"
        ' 
        ' itemClipboard
        ' 
        itemClipboard.Control = cmdInsertCoordsFromClipboard
        itemClipboard.Location = New Point(0, 104)
        itemClipboard.Name = "itemClipboard"
        itemClipboard.Size = New Size(560, 26)
        itemClipboard.TextVisible = False
        ' 
        ' itemLocation
        ' 
        itemLocation.Control = cmdInsertCoordsFromLocation
        itemLocation.Location = New Point(0, 130)
        itemLocation.Name = "itemLocation"
        itemLocation.Size = New Size(560, 26)
        itemLocation.TextVisible = False
        ' 
        ' leerGeoKoordinaten
        ' 
        leerGeoKoordinaten.AllowHotTrack = False
        leerGeoKoordinaten.Location = New Point(0, 156)
        leerGeoKoordinaten.Name = "leerGeoKoordinaten"
        leerGeoKoordinaten.Size = New Size(560, 79)
        ' 
        ' Page_TK25Raster
        ' 
        Page_TK25Raster.Caption = "TK25 Raster"
        Page_TK25Raster.Controls.Add(lcTK25Raster)
        Page_TK25Raster.Name = "Page_TK25Raster"
        Page_TK25Raster.Padding = New Padding(0, 8, 0, 0)
        Page_TK25Raster.Size = New Size(604, 279)
        ' 
        ' lcTK25Raster
        ' 
        lcTK25Raster.Controls.Add(txtTK25MTB)
        lcTK25Raster.Controls.Add(optTK25RasterKein)
        lcTK25Raster.Controls.Add(optTK25RasterQuadrant)
        lcTK25Raster.Controls.Add(cboTK25MTBQ)
        lcTK25Raster.Controls.Add(optTK25RasterRaster)
        lcTK25Raster.Controls.Add(txtTK25Raster)
        lcTK25Raster.Controls.Add(optTK25RasterMinutenraster)
        lcTK25Raster.Controls.Add(cboTK25MinutenrasterMTBQ)
        lcTK25Raster.Controls.Add(cboTK25MinutenRaster)
        lcTK25Raster.Controls.Add(cboTK25MinutenRasterModus)
        lcTK25Raster.Controls.Add(optTK25Mattfeld)
        lcTK25Raster.Controls.Add(txtTK25Mattfeld)
        lcTK25Raster.Dock = DockStyle.Fill
        lcTK25Raster.Location = New Point(0, 0)
        lcTK25Raster.Name = "lcTK25Raster"
        lcTK25Raster.Root = rootTK25Raster
        lcTK25Raster.Size = New Size(604, 279)
        lcTK25Raster.TabIndex = 0
        lcTK25Raster.Text = "lcTK25Raster"
        ' 
        ' txtTK25MTB
        ' 
        txtTK25MTB.AccessibleDescription = "Nummer des Messtischblatts, vierstellig."
        txtTK25MTB.AccessibleName = "Messtischblatt"
        txtTK25MTB.AllowedChars = "1234567890"
        txtTK25MTB.ButtonImage = NORNERIO.Standard.Controls.DevEx.Eingabe.eButtonImage.Standard
        txtTK25MTB.Location = New Point(124, 12)
        txtTK25MTB.MaxLength = 4
        txtTK25MTB.Name = "txtTK25MTB"
        txtTK25MTB.Size = New Size(468, 22)
        txtTK25MTB.TabIndex = 0
        txtTK25MTB.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' optTK25RasterKein
        ' 
        optTK25RasterKein.AccessibleDescription = "Es wird kein Feinraster innerhalb des Messtischblatts angegeben."
        optTK25RasterKein.AccessibleName = "Kein Feinraster"
        optTK25RasterKein.Location = New Point(24, 62)
        optTK25RasterKein.Name = "optTK25RasterKein"
        optTK25RasterKein.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optTK25RasterKein.Properties.Caption = "Kein &Feinraster"
        optTK25RasterKein.Properties.RadioGroupIndex = 1
        optTK25RasterKein.Size = New Size(180, 20)
        optTK25RasterKein.StyleController = lcTK25Raster
        optTK25RasterKein.TabIndex = 1
        optTK25RasterKein.TabStop = False
        ' 
        ' optTK25RasterQuadrant
        ' 
        optTK25RasterQuadrant.AccessibleDescription = "Feinraster als Quadrant des Messtischblatts angeben."
        optTK25RasterQuadrant.AccessibleName = "Quadrant"
        optTK25RasterQuadrant.Location = New Point(24, 86)
        optTK25RasterQuadrant.Name = "optTK25RasterQuadrant"
        optTK25RasterQuadrant.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optTK25RasterQuadrant.Properties.Caption = "&Quadrant"
        optTK25RasterQuadrant.Properties.RadioGroupIndex = 1
        optTK25RasterQuadrant.Size = New Size(180, 20)
        optTK25RasterQuadrant.StyleController = lcTK25Raster
        optTK25RasterQuadrant.TabIndex = 2
        optTK25RasterQuadrant.TabStop = False
        ' 
        ' cboTK25MTBQ
        ' 
        cboTK25MTBQ.AccessibleDescription = "Quadrant innerhalb des Messtischblatts."
        cboTK25MTBQ.AccessibleName = "Quadrant"
        cboTK25MTBQ.AccessibleRole = AccessibleRole.ComboBox
        cboTK25MTBQ.IsReadOnly = False
        cboTK25MTBQ.Location = New Point(208, 86)
        cboTK25MTBQ.Name = "cboTK25MTBQ"
        cboTK25MTBQ.Size = New Size(356, 22)
        cboTK25MTBQ.TabIndex = 3
        ' 
        ' optTK25RasterRaster
        ' 
        optTK25RasterRaster.AccessibleDescription = "Feinraster als Rasterwert innerhalb des Messtischblatts angeben."
        optTK25RasterRaster.AccessibleName = "Rasterwert"
        optTK25RasterRaster.Location = New Point(24, 110)
        optTK25RasterRaster.Name = "optTK25RasterRaster"
        optTK25RasterRaster.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optTK25RasterRaster.Properties.Caption = "&Rasterwert"
        optTK25RasterRaster.Properties.RadioGroupIndex = 1
        optTK25RasterRaster.Size = New Size(180, 20)
        optTK25RasterRaster.StyleController = lcTK25Raster
        optTK25RasterRaster.TabIndex = 4
        optTK25RasterRaster.TabStop = False
        ' 
        ' txtTK25Raster
        ' 
          ' Element 'txtTK25Raster.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        txtTK25Raster.AccessibleDescription = "Rasterwert innerhalb des Messtischblatts."
        txtTK25Raster.AccessibleName = "Rasterwert"
        txtTK25Raster.AccessibleRole = AccessibleRole.Text
        txtTK25Raster.AllowedChars = "1234"
        txtTK25Raster.IsReadOnly = False
        txtTK25Raster.Location = New Point(208, 110)
        txtTK25Raster.MaxLength = 5
        txtTK25Raster.Name = "txtTK25Raster"
        txtTK25Raster.SelectOnFocus = True
        txtTK25Raster.Size = New Size(356, 22)
        txtTK25Raster.TabIndex = 5
        ' 
        ' optTK25RasterMinutenraster
        ' 
        optTK25RasterMinutenraster.AccessibleDescription = "Feinraster als Minutenfeld innerhalb des Messtischblatts angeben."
        optTK25RasterMinutenraster.AccessibleName = "Minutenraster"
        optTK25RasterMinutenraster.Location = New Point(24, 134)
        optTK25RasterMinutenraster.Name = "optTK25RasterMinutenraster"
        optTK25RasterMinutenraster.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optTK25RasterMinutenraster.Properties.Caption = "Mi&nutenraster"
        optTK25RasterMinutenraster.Properties.RadioGroupIndex = 1
        optTK25RasterMinutenraster.Size = New Size(180, 20)
        optTK25RasterMinutenraster.StyleController = lcTK25Raster
        optTK25RasterMinutenraster.TabIndex = 6
        optTK25RasterMinutenraster.TabStop = False
        ' 
        ' cboTK25MinutenrasterMTBQ
        ' 
        cboTK25MinutenrasterMTBQ.AccessibleDescription = "Quadrant, in dem das Minutenfeld liegt."
        cboTK25MinutenrasterMTBQ.AccessibleName = "Quadrant des Minutenrasters"
        cboTK25MinutenrasterMTBQ.AccessibleRole = AccessibleRole.ComboBox
        cboTK25MinutenrasterMTBQ.IsReadOnly = False
        cboTK25MinutenrasterMTBQ.Location = New Point(208, 134)
        cboTK25MinutenrasterMTBQ.Name = "cboTK25MinutenrasterMTBQ"
        cboTK25MinutenrasterMTBQ.Size = New Size(116, 22)
        cboTK25MinutenrasterMTBQ.TabIndex = 7
        ' 
        ' cboTK25MinutenRaster
        ' 
        cboTK25MinutenRaster.AccessibleDescription = "Nummer des Minutenfelds innerhalb des Quadranten."
        cboTK25MinutenRaster.AccessibleName = "Minutenraster"
        cboTK25MinutenRaster.AccessibleRole = AccessibleRole.ComboBox
        cboTK25MinutenRaster.IsReadOnly = False
        cboTK25MinutenRaster.Location = New Point(328, 134)
        cboTK25MinutenRaster.Name = "cboTK25MinutenRaster"
        cboTK25MinutenRaster.Size = New Size(116, 22)
        cboTK25MinutenRaster.TabIndex = 8
        ' 
        ' cboTK25MinutenRasterModus
        ' 
        cboTK25MinutenRasterModus.AccessibleDescription = "Lage des Punkts innerhalb des Minutenfelds."
        cboTK25MinutenRasterModus.AccessibleName = "Modus des Minutenrasters"
        cboTK25MinutenRasterModus.AccessibleRole = AccessibleRole.ComboBox
        cboTK25MinutenRasterModus.IsReadOnly = False
        cboTK25MinutenRasterModus.Location = New Point(448, 134)
        cboTK25MinutenRasterModus.Name = "cboTK25MinutenRasterModus"
        cboTK25MinutenRasterModus.Size = New Size(116, 22)
        cboTK25MinutenRasterModus.TabIndex = 9
        ' 
        ' optTK25Mattfeld
        ' 
        optTK25Mattfeld.AccessibleDescription = "Feinraster als Mattfeld innerhalb des Messtischblatts angeben."
        optTK25Mattfeld.AccessibleName = "Mattfeld"
        optTK25Mattfeld.Location = New Point(24, 158)
        optTK25Mattfeld.Name = "optTK25Mattfeld"
        optTK25Mattfeld.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optTK25Mattfeld.Properties.Caption = "Ma&ttfeld"
        optTK25Mattfeld.Properties.RadioGroupIndex = 1
        optTK25Mattfeld.Size = New Size(180, 20)
        optTK25Mattfeld.StyleController = lcTK25Raster
        optTK25Mattfeld.TabIndex = 10
        optTK25Mattfeld.TabStop = False
        ' 
        ' txtTK25Mattfeld
        ' 
          ' Element 'txtTK25Mattfeld.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        txtTK25Mattfeld.AccessibleDescription = "Bezeichnung des Mattfelds."
        txtTK25Mattfeld.AccessibleName = "Mattfeld"
        txtTK25Mattfeld.AccessibleRole = AccessibleRole.Text
        txtTK25Mattfeld.AllowedChars = ""
        txtTK25Mattfeld.IsReadOnly = False
        txtTK25Mattfeld.Location = New Point(208, 158)
        txtTK25Mattfeld.MaxLength = 0
        txtTK25Mattfeld.Name = "txtTK25Mattfeld"
        txtTK25Mattfeld.SelectOnFocus = True
        txtTK25Mattfeld.Size = New Size(356, 22)
        txtTK25Mattfeld.TabIndex = 11
        ' 
        ' rootTK25Raster
        ' 
        rootTK25Raster.GroupBordersVisible = False
        rootTK25Raster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpTK25Raster})
        rootTK25Raster.Name = "rootTK25Raster"
        rootTK25Raster.Size = New Size(604, 279)
        rootTK25Raster.TextVisible = False
        ' 
        ' grpTK25Raster
        ' 
        grpTK25Raster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemTK25MTB, grpTK25Feinraster, leerTK25Raster})
        grpTK25Raster.Location = New Point(0, 0)
        grpTK25Raster.Name = "grpTK25Raster"
        grpTK25Raster.Size = New Size(584, 259)
        grpTK25Raster.Text = "TK25 Raster erfassen"
        ' 
        ' itemTK25MTB
        ' 
        itemTK25MTB.Control = txtTK25MTB
        itemTK25MTB.Location = New Point(0, 0)
        itemTK25MTB.Name = "itemTK25MTB"
        itemTK25MTB.Size = New Size(560, 26)
        itemTK25MTB.Text = "&Messtischblatt"
        ' 
        ' grpTK25Feinraster
        ' 
        grpTK25Feinraster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemTK25RasterKein, itemTK25RasterQuadrant, itemTK25MTBQ, itemTK25RasterRaster, itemTK25Raster, itemTK25RasterMinutenraster, itemTK25MinutenrasterMTBQ, itemTK25MinutenRaster, itemTK25MinutenRasterModus, itemTK25Mattfeld, itemTK25MattfeldWert})
        grpTK25Feinraster.Location = New Point(0, 26)
        grpTK25Feinraster.Name = "grpTK25Feinraster"
        grpTK25Feinraster.Size = New Size(560, 154)
        grpTK25Feinraster.Text = "Feinraster"
        ' 
        ' itemTK25RasterKein
        ' 
        itemTK25RasterKein.Control = optTK25RasterKein
        itemTK25RasterKein.Location = New Point(0, 0)
        itemTK25RasterKein.Name = "itemTK25RasterKein"
        itemTK25RasterKein.Size = New Size(536, 24)
        itemTK25RasterKein.TextVisible = False
        ' 
        ' itemTK25RasterQuadrant
        ' 
        itemTK25RasterQuadrant.Control = optTK25RasterQuadrant
        itemTK25RasterQuadrant.Location = New Point(0, 24)
        itemTK25RasterQuadrant.Name = "itemTK25RasterQuadrant"
        itemTK25RasterQuadrant.Size = New Size(180, 24)
        itemTK25RasterQuadrant.TextVisible = False
        ' 
        ' itemTK25MTBQ
        ' 
        itemTK25MTBQ.Control = cboTK25MTBQ
        itemTK25MTBQ.Location = New Point(180, 24)
        itemTK25MTBQ.Name = "itemTK25MTBQ"
        itemTK25MTBQ.Size = New Size(356, 24)
        itemTK25MTBQ.TextVisible = False
        ' 
        ' itemTK25RasterRaster
        ' 
        itemTK25RasterRaster.Control = optTK25RasterRaster
        itemTK25RasterRaster.Location = New Point(0, 48)
        itemTK25RasterRaster.Name = "itemTK25RasterRaster"
        itemTK25RasterRaster.Size = New Size(180, 24)
        itemTK25RasterRaster.TextVisible = False
        ' 
        ' itemTK25Raster
        ' 
        itemTK25Raster.Control = txtTK25Raster
        itemTK25Raster.Location = New Point(180, 48)
        itemTK25Raster.Name = "itemTK25Raster"
        itemTK25Raster.Size = New Size(356, 24)
        itemTK25Raster.TextVisible = False
        ' 
        ' itemTK25RasterMinutenraster
        ' 
        itemTK25RasterMinutenraster.Control = optTK25RasterMinutenraster
        itemTK25RasterMinutenraster.Location = New Point(0, 72)
        itemTK25RasterMinutenraster.Name = "itemTK25RasterMinutenraster"
        itemTK25RasterMinutenraster.Size = New Size(180, 24)
        itemTK25RasterMinutenraster.TextVisible = False
        ' 
        ' itemTK25MinutenrasterMTBQ
        ' 
        itemTK25MinutenrasterMTBQ.Control = cboTK25MinutenrasterMTBQ
        itemTK25MinutenrasterMTBQ.Location = New Point(180, 72)
        itemTK25MinutenrasterMTBQ.Name = "itemTK25MinutenrasterMTBQ"
        itemTK25MinutenrasterMTBQ.Size = New Size(120, 24)
        itemTK25MinutenrasterMTBQ.TextVisible = False
        ' 
        ' itemTK25MinutenRaster
        ' 
        itemTK25MinutenRaster.Control = cboTK25MinutenRaster
        itemTK25MinutenRaster.Location = New Point(300, 72)
        itemTK25MinutenRaster.Name = "itemTK25MinutenRaster"
        itemTK25MinutenRaster.Size = New Size(120, 24)
        itemTK25MinutenRaster.TextVisible = False
        ' 
        ' itemTK25MinutenRasterModus
        ' 
        itemTK25MinutenRasterModus.Control = cboTK25MinutenRasterModus
        itemTK25MinutenRasterModus.Location = New Point(420, 72)
        itemTK25MinutenRasterModus.Name = "itemTK25MinutenRasterModus"
        itemTK25MinutenRasterModus.Size = New Size(116, 24)
        itemTK25MinutenRasterModus.TextVisible = False
        ' 
        ' itemTK25Mattfeld
        ' 
        itemTK25Mattfeld.Control = optTK25Mattfeld
        itemTK25Mattfeld.Location = New Point(0, 96)
        itemTK25Mattfeld.Name = "itemTK25Mattfeld"
        itemTK25Mattfeld.Size = New Size(180, 24)
        itemTK25Mattfeld.TextVisible = False
        ' 
        ' itemTK25MattfeldWert
        ' 
        itemTK25MattfeldWert.Control = txtTK25Mattfeld
        itemTK25MattfeldWert.Location = New Point(180, 96)
        itemTK25MattfeldWert.Name = "itemTK25MattfeldWert"
        itemTK25MattfeldWert.Size = New Size(356, 24)
        itemTK25MattfeldWert.TextVisible = False
        ' 
        ' leerTK25Raster
        ' 
        leerTK25Raster.AllowHotTrack = False
        leerTK25Raster.Location = New Point(0, 180)
        leerTK25Raster.Name = "leerTK25Raster"
        leerTK25Raster.Size = New Size(560, 55)
        ' 
        ' Page_LAEARaster
        ' 
        Page_LAEARaster.Caption = "LAEA Raster"
        Page_LAEARaster.Controls.Add(lcLAEARaster)
        Page_LAEARaster.Name = "Page_LAEARaster"
        Page_LAEARaster.Padding = New Padding(0, 8, 0, 0)
        Page_LAEARaster.Size = New Size(604, 279)
        ' 
        ' lcLAEARaster
        ' 
        lcLAEARaster.Controls.Add(txtLAEAValue)
        lcLAEARaster.Controls.Add(optLAEARasterKein)
        lcLAEARaster.Controls.Add(optLAEARasterQuadrant)
        lcLAEARaster.Controls.Add(cboLAEAQuadrant)
        lcLAEARaster.Controls.Add(optLAEARasterRaster)
        lcLAEARaster.Controls.Add(txtLAEARaster)
        lcLAEARaster.Dock = DockStyle.Fill
        lcLAEARaster.Location = New Point(0, 0)
        lcLAEARaster.Name = "lcLAEARaster"
        lcLAEARaster.Root = rootLAEARaster
        lcLAEARaster.Size = New Size(604, 279)
        lcLAEARaster.TabIndex = 0
        lcLAEARaster.Text = "lcLAEARaster"
        ' 
        ' txtLAEAValue
        ' 
          ' Element 'txtLAEAValue.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        txtLAEAValue.AccessibleDescription = "Bezeichnung der LAEA-Rasterzelle, achtstellig."
        txtLAEAValue.AccessibleName = "LAEA Raster"
        txtLAEAValue.AllowedChars = ""
        txtLAEAValue.ButtonImage = NORNERIO.Standard.Controls.DevEx.Eingabe.eButtonImage.Standard
        txtLAEAValue.Location = New Point(124, 12)
        txtLAEAValue.MaxLength = 0
        txtLAEAValue.Name = "txtLAEAValue"
        txtLAEAValue.Size = New Size(468, 22)
        txtLAEAValue.TabIndex = 0
        txtLAEAValue.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' optLAEARasterKein
        ' 
        optLAEARasterKein.AccessibleDescription = "Es wird kein Feinraster innerhalb der LAEA-Rasterzelle angegeben."
        optLAEARasterKein.AccessibleName = "Kein Feinraster"
        optLAEARasterKein.Location = New Point(24, 62)
        optLAEARasterKein.Name = "optLAEARasterKein"
        optLAEARasterKein.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optLAEARasterKein.Properties.Caption = "Kein &Feinraster"
        optLAEARasterKein.Properties.RadioGroupIndex = 2
        optLAEARasterKein.Size = New Size(180, 20)
        optLAEARasterKein.StyleController = lcLAEARaster
        optLAEARasterKein.TabIndex = 1
        optLAEARasterKein.TabStop = False
        ' 
        ' optLAEARasterQuadrant
        ' 
        optLAEARasterQuadrant.AccessibleDescription = "Feinraster als Quadrant der LAEA-Rasterzelle angeben."
        optLAEARasterQuadrant.AccessibleName = "Quadrant"
        optLAEARasterQuadrant.Location = New Point(24, 86)
        optLAEARasterQuadrant.Name = "optLAEARasterQuadrant"
        optLAEARasterQuadrant.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optLAEARasterQuadrant.Properties.Caption = "&Quadrant"
        optLAEARasterQuadrant.Properties.RadioGroupIndex = 2
        optLAEARasterQuadrant.Size = New Size(180, 20)
        optLAEARasterQuadrant.StyleController = lcLAEARaster
        optLAEARasterQuadrant.TabIndex = 2
        optLAEARasterQuadrant.TabStop = False
        ' 
        ' cboLAEAQuadrant
        ' 
        cboLAEAQuadrant.AccessibleDescription = "Quadrant innerhalb der LAEA-Rasterzelle."
        cboLAEAQuadrant.AccessibleName = "Quadrant"
        cboLAEAQuadrant.AccessibleRole = AccessibleRole.ComboBox
        cboLAEAQuadrant.IsReadOnly = False
        cboLAEAQuadrant.Location = New Point(208, 86)
        cboLAEAQuadrant.Name = "cboLAEAQuadrant"
        cboLAEAQuadrant.Size = New Size(356, 22)
        cboLAEAQuadrant.TabIndex = 3
        ' 
        ' optLAEARasterRaster
        ' 
        optLAEARasterRaster.AccessibleDescription = "Feinraster als Rasterwert innerhalb der LAEA-Rasterzelle angeben."
        optLAEARasterRaster.AccessibleName = "Rasterwert"
        optLAEARasterRaster.Location = New Point(24, 110)
        optLAEARasterRaster.Name = "optLAEARasterRaster"
        optLAEARasterRaster.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Default
        optLAEARasterRaster.Properties.Caption = "&Rasterwert"
        optLAEARasterRaster.Properties.RadioGroupIndex = 2
        optLAEARasterRaster.Size = New Size(180, 20)
        optLAEARasterRaster.StyleController = lcLAEARaster
        optLAEARasterRaster.TabIndex = 4
        optLAEARasterRaster.TabStop = False
        ' 
        ' txtLAEARaster
        ' 
          ' Element 'txtLAEARaster.AllowNullEditValue' wurde übersprungen, weil es wohl nicht serialisiert werden sollte.
        txtLAEARaster.AccessibleDescription = "Rasterwert innerhalb der LAEA-Rasterzelle."
        txtLAEARaster.AccessibleName = "Rasterwert"
        txtLAEARaster.AccessibleRole = AccessibleRole.Text
        txtLAEARaster.AllowedChars = ""
        txtLAEARaster.IsReadOnly = False
        txtLAEARaster.Location = New Point(208, 110)
        txtLAEARaster.MaxLength = 0
        txtLAEARaster.Name = "txtLAEARaster"
        txtLAEARaster.SelectOnFocus = True
        txtLAEARaster.Size = New Size(356, 22)
        txtLAEARaster.TabIndex = 5
        ' 
        ' rootLAEARaster
        ' 
        rootLAEARaster.GroupBordersVisible = False
        rootLAEARaster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpLAEARaster})
        rootLAEARaster.Name = "rootLAEARaster"
        rootLAEARaster.Size = New Size(604, 279)
        rootLAEARaster.TextVisible = False
        ' 
        ' grpLAEARaster
        ' 
        grpLAEARaster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLAEAValue, grpLAEAFeinraster, leerLAEARaster})
        grpLAEARaster.Location = New Point(0, 0)
        grpLAEARaster.Name = "grpLAEARaster"
        grpLAEARaster.Size = New Size(584, 259)
        grpLAEARaster.Text = "LAEA Raster erfassen"
        ' 
        ' itemLAEAValue
        ' 
        itemLAEAValue.Control = txtLAEAValue
        itemLAEAValue.Location = New Point(0, 0)
        itemLAEAValue.Name = "itemLAEAValue"
        itemLAEAValue.Size = New Size(560, 26)
        itemLAEAValue.Text = "&LAEA Raster"
        ' 
        ' grpLAEAFeinraster
        ' 
        grpLAEAFeinraster.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemLAEARasterKein, itemLAEARasterQuadrant, itemLAEAQuadrant, itemLAEARasterRaster, itemLAEARaster})
        grpLAEAFeinraster.Location = New Point(0, 26)
        grpLAEAFeinraster.Name = "grpLAEAFeinraster"
        grpLAEAFeinraster.Size = New Size(560, 106)
        grpLAEAFeinraster.Text = "Feinraster"
        ' 
        ' itemLAEARasterKein
        ' 
        itemLAEARasterKein.Control = optLAEARasterKein
        itemLAEARasterKein.Location = New Point(0, 0)
        itemLAEARasterKein.Name = "itemLAEARasterKein"
        itemLAEARasterKein.Size = New Size(536, 24)
        itemLAEARasterKein.TextVisible = False
        ' 
        ' itemLAEARasterQuadrant
        ' 
        itemLAEARasterQuadrant.Control = optLAEARasterQuadrant
        itemLAEARasterQuadrant.Location = New Point(0, 24)
        itemLAEARasterQuadrant.Name = "itemLAEARasterQuadrant"
        itemLAEARasterQuadrant.Size = New Size(180, 24)
        itemLAEARasterQuadrant.TextVisible = False
        ' 
        ' itemLAEAQuadrant
        ' 
        itemLAEAQuadrant.Control = cboLAEAQuadrant
        itemLAEAQuadrant.Location = New Point(180, 24)
        itemLAEAQuadrant.Name = "itemLAEAQuadrant"
        itemLAEAQuadrant.Size = New Size(356, 24)
        itemLAEAQuadrant.TextVisible = False
        ' 
        ' itemLAEARasterRaster
        ' 
        itemLAEARasterRaster.Control = optLAEARasterRaster
        itemLAEARasterRaster.Location = New Point(0, 48)
        itemLAEARasterRaster.Name = "itemLAEARasterRaster"
        itemLAEARasterRaster.Size = New Size(180, 24)
        itemLAEARasterRaster.TextVisible = False
        ' 
        ' itemLAEARaster
        ' 
        itemLAEARaster.Control = txtLAEARaster
        itemLAEARaster.Location = New Point(180, 48)
        itemLAEARaster.Name = "itemLAEARaster"
        itemLAEARaster.Size = New Size(356, 24)
        itemLAEARaster.TextVisible = False
        ' 
        ' leerLAEARaster
        ' 
        leerLAEARaster.AllowHotTrack = False
        leerLAEARaster.Location = New Point(0, 132)
        leerLAEARaster.Name = "leerLAEARaster"
        leerLAEARaster.Size = New Size(560, 103)
        ' 
        ' frmKoordinaten
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(640, 462)
        Controls.Add(WizardControl)
        FormBorderStyle = FormBorderStyle.FixedDialog
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmKoordinaten"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Assistent zum Verorten von Beobachtungspunkten"
        CType(leerLAEARaster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLAEARaster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLAEARasterRaster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLAEAQuadrant, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLAEARasterQuadrant, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLAEARasterKein, ComponentModel.ISupportInitialize).EndInit()
        CType(grpLAEAFeinraster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLAEAValue, ComponentModel.ISupportInitialize).EndInit()
        CType(grpLAEARaster, ComponentModel.ISupportInitialize).EndInit()
        CType(rootLAEARaster, ComponentModel.ISupportInitialize).EndInit()
        CType(txtLAEARaster, ComponentModel.ISupportInitialize).EndInit()
        CType(optLAEARasterRaster.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboLAEAQuadrant, ComponentModel.ISupportInitialize).EndInit()
        CType(optLAEARasterQuadrant.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(optLAEARasterKein.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtLAEAValue, ComponentModel.ISupportInitialize).EndInit()
        lcLAEARaster.ResumeLayout(False)
        CType(lcLAEARaster, ComponentModel.ISupportInitialize).EndInit()
        Page_LAEARaster.ResumeLayout(False)
        CType(leerTK25Raster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25MattfeldWert, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25Mattfeld, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25MinutenRasterModus, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25MinutenRaster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25MinutenrasterMTBQ, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25RasterMinutenraster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25Raster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25RasterRaster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25MTBQ, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25RasterQuadrant, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25RasterKein, ComponentModel.ISupportInitialize).EndInit()
        CType(grpTK25Feinraster, ComponentModel.ISupportInitialize).EndInit()
        CType(itemTK25MTB, ComponentModel.ISupportInitialize).EndInit()
        CType(grpTK25Raster, ComponentModel.ISupportInitialize).EndInit()
        CType(rootTK25Raster, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTK25Mattfeld, ComponentModel.ISupportInitialize).EndInit()
        CType(optTK25Mattfeld.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTK25MinutenRasterModus, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTK25MinutenRaster, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTK25MinutenrasterMTBQ, ComponentModel.ISupportInitialize).EndInit()
        CType(optTK25RasterMinutenraster.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTK25Raster, ComponentModel.ISupportInitialize).EndInit()
        CType(optTK25RasterRaster.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboTK25MTBQ, ComponentModel.ISupportInitialize).EndInit()
        CType(optTK25RasterQuadrant.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(optTK25RasterKein.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTK25MTB, ComponentModel.ISupportInitialize).EndInit()
        lcTK25Raster.ResumeLayout(False)
        CType(lcTK25Raster, ComponentModel.ISupportInitialize).EndInit()
        Page_TK25Raster.ResumeLayout(False)
        CType(leerGeoKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLocation, ComponentModel.ISupportInitialize).EndInit()
        CType(itemClipboard, ComponentModel.ISupportInitialize).EndInit()
        CType(itemLaenge, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBreite, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEingabeTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEPSG2, ComponentModel.ISupportInitialize).EndInit()
        CType(grpGeoKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(rootGeoKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(txtLaenge.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBreite.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboEingabeTyp, ComponentModel.ISupportInitialize).EndInit()
        CType(cboEPSG2, ComponentModel.ISupportInitialize).EndInit()
        lcGeoKoordinaten.ResumeLayout(False)
        CType(lcGeoKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        Page_GeoKoordinaten.ResumeLayout(False)
        CType(leerKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemHochwert, ComponentModel.ISupportInitialize).EndInit()
        CType(itemRechtswert, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEPSG1, ComponentModel.ISupportInitialize).EndInit()
        CType(grpKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(rootKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        CType(txtHochwert, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRechtswert, ComponentModel.ISupportInitialize).EndInit()
        CType(cboEPSG1, ComponentModel.ISupportInitialize).EndInit()
        lcKoordinaten.ResumeLayout(False)
        CType(lcKoordinaten, ComponentModel.ISupportInitialize).EndInit()
        Page_Koordinaten.ResumeLayout(False)
        TabEingabeart.ResumeLayout(False)
        CType(TabEingabeart, ComponentModel.ISupportInitialize).EndInit()
        Page_Verorten.ResumeLayout(False)
        WizardControl.ResumeLayout(False)
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

End Class
End Namespace
