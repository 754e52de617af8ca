Imports NORNERIO.MultiBaseCS.BaseClasses
Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Class Zusatzmodule
    Inherits ctlBase

    'Hinweis: Die folgende Prozedur ist für den Systemdesigner erforderlich.
    'Das Bearbeiten ist mit dem Systemdesigner möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough>
    Private Sub InitializeComponent()
        Me.components = New ComponentModel.Container()
        Me.SplitterMain = New Standard.Controls.DevEx.SplitterEx()
        Me.LayoutOben = New DevExpress.XtraLayout.LayoutControl()
        Me.Zusatzmodule_Daten = New Zusatzmodule_Daten()
        Me.Zusatzmodule_Daten_Fische_Standard = New Zusatzmodule_Daten_Fische_Standard()
        Me.Zusatzmodule_Daten_Grossvoegel = New Zusatzmodule_Daten_Grossvoegel()
        Me.Zusatzmodule_Daten_Gewoelle = New Zusatzmodule_Daten_Gewoelle()
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
        Me.Zusatzmodule_Details_Ort = New Zusatzmodule_Details_Ort()
        Me.Zusatzmodule_Details_Fische_Standard = New Zusatzmodule_Details_Fische_Standard()
        Me.Zusatzmodule_Details_Grossvoegel = New Zusatzmodule_Details_Grossvoegel()
        Me.Zusatzmodule_Details_Gewoelle = New Zusatzmodule_Details_Gewoelle()
        Me.Zusatzmodule_Details_Biber = New Zusatzmodule_Details_Biber()
        Me.Zusatzmodule_Details_Fledermaeuse = New Zusatzmodule_Details_Fledermaeuse()
        Me.Zusatzmodule_Biberrevieritems = New Zusatzmodule_Biberrevieritems()
        Me.Zusatzmodule_Journal = New Zusatzmodule_Journal()
        Me.Zusatzmodule_Dokumentation = New Zusatzmodule_Dokumentation()
        Me.RootOben = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOrt = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatenFische = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatenGrossvoegel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatenGewoelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpOrtsdetails = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemMap = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailsOrt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailsFische = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailsGrossvoegel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailsGewoelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailsBiber = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDetailsFledermaeuse = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiberrevieritems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJournal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDokumentation = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutUnten = New DevExpress.XtraLayout.LayoutControl()
        Me.GridGroupingControl = New Standard.Controls.DevEx.GridEx()
        Me.RootUnten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpBeobachtungen = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.SplitterMain, ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMain.SuspendLayout()
        CType(Me.LayoutOben, ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutOben.SuspendLayout()
        CType(Me.RootOben, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenFische, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenGrossvoegel, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenGewoelle, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOrtsdetails, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemMap, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailsOrt, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailsFische, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailsGrossvoegel, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailsGewoelle, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailsBiber, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDetailsFledermaeuse, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiberrevieritems, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJournal, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDokumentation, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutUnten, ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutUnten.SuspendLayout()
        CType(Me.GridGroupingControl, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RootUnten, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeobachtungen, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitterMain
        '
        Me.SplitterMain.Dock = DockStyle.Fill
        Me.SplitterMain.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel1
        Me.SplitterMain.Horizontal = False
        Me.SplitterMain.Location = New Point(0, 0)
        Me.SplitterMain.Name = "SplitterMain"
        '
        'SplitterMain.Panel1
        '
        Me.SplitterMain.Panel1.Controls.Add(Me.LayoutOben)
        Me.SplitterMain.Panel1.Text = "Panel1"
        '
        'SplitterMain.Panel2
        '
        Me.SplitterMain.Panel2.Controls.Add(Me.LayoutUnten)
        Me.SplitterMain.Panel2.Text = "Panel2"
        Me.SplitterMain.Size = New Size(937, 492)
        Me.SplitterMain.SplitterPosition = 252
        Me.SplitterMain.TabIndex = 0
        '
        'LayoutOben
        '
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Daten)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Daten_Fische_Standard)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Daten_Grossvoegel)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Daten_Gewoelle)
        Me.LayoutOben.Controls.Add(Me.MapViewer)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Details_Ort)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Details_Fische_Standard)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Details_Grossvoegel)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Details_Gewoelle)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Details_Biber)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Details_Fledermaeuse)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Biberrevieritems)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Journal)
        Me.LayoutOben.Controls.Add(Me.Zusatzmodule_Dokumentation)
        Me.LayoutOben.Dock = DockStyle.Fill
        Me.LayoutOben.Location = New Point(0, 0)
        Me.LayoutOben.Name = "LayoutOben"
        Me.LayoutOben.Root = Me.RootOben
        Me.LayoutOben.Size = New Size(937, 252)
        Me.LayoutOben.TabIndex = 0
        Me.LayoutOben.Text = "LayoutOben"
        '
        'Zusatzmodule_Daten
        '
        Me.Zusatzmodule_Daten.AccessibleDescription = "Stammdaten des Ortes oder Reviers; nur zur Anzeige."
        Me.Zusatzmodule_Daten.AccessibleName = "Angaben zum Ort"
        Me.Zusatzmodule_Daten.AddInType = clsEnums.eAddInType.Ort
        Me.Zusatzmodule_Daten.Application = Nothing
        Me.Zusatzmodule_Daten.GUID_Ort = ""
        Me.Zusatzmodule_Daten.Location = New Point(16, 30)
        Me.Zusatzmodule_Daten.Name = "Zusatzmodule_Daten"
        Me.Zusatzmodule_Daten.Ort = Nothing
        Me.Zusatzmodule_Daten.Size = New Size(438, 194)
        Me.Zusatzmodule_Daten.TabIndex = 0
        '
        'Zusatzmodule_Daten_Fische_Standard
        '
        Me.Zusatzmodule_Daten_Fische_Standard.AccessibleDescription = "Stammdaten der Probestelle; nur zur Anzeige."
        Me.Zusatzmodule_Daten_Fische_Standard.AccessibleName = "Angaben zur Probestelle"
        Me.Zusatzmodule_Daten_Fische_Standard.Application = Nothing
        Me.Zusatzmodule_Daten_Fische_Standard.GUID_Ort = ""
        Me.Zusatzmodule_Daten_Fische_Standard.Location = New Point(16, 30)
        Me.Zusatzmodule_Daten_Fische_Standard.Name = "Zusatzmodule_Daten_Fische_Standard"
        Me.Zusatzmodule_Daten_Fische_Standard.Ort = Nothing
        Me.Zusatzmodule_Daten_Fische_Standard.Size = New Size(438, 194)
        Me.Zusatzmodule_Daten_Fische_Standard.TabIndex = 1
        '
        'Zusatzmodule_Daten_Grossvoegel
        '
        Me.Zusatzmodule_Daten_Grossvoegel.AccessibleDescription = "Stammdaten des Brut-, Schlaf- oder Rastplatzes; nur zur Anzeige."
        Me.Zusatzmodule_Daten_Grossvoegel.AccessibleName = "Angaben zum Platz"
        Me.Zusatzmodule_Daten_Grossvoegel.Application = Nothing
        Me.Zusatzmodule_Daten_Grossvoegel.GUID_Ort = ""
        Me.Zusatzmodule_Daten_Grossvoegel.Location = New Point(16, 30)
        Me.Zusatzmodule_Daten_Grossvoegel.Name = "Zusatzmodule_Daten_Grossvoegel"
        Me.Zusatzmodule_Daten_Grossvoegel.Ort = Nothing
        Me.Zusatzmodule_Daten_Grossvoegel.Size = New Size(438, 194)
        Me.Zusatzmodule_Daten_Grossvoegel.TabIndex = 2
        '
        'Zusatzmodule_Daten_Gewoelle
        '
        Me.Zusatzmodule_Daten_Gewoelle.AccessibleDescription = "Angaben zur Gewölle-Aufnahme: Ort, Datum, Beobachter, Bestimmer, Beutegreifer, S" &
    "ammlung, Herkunft."
        Me.Zusatzmodule_Daten_Gewoelle.AccessibleName = "Angaben zur Aufnahme"
        Me.Zusatzmodule_Daten_Gewoelle.Application = Nothing
        Me.Zusatzmodule_Daten_Gewoelle.Aufnahme = Nothing
        Me.Zusatzmodule_Daten_Gewoelle.GUID_Aufnahme = ""
        Me.Zusatzmodule_Daten_Gewoelle.IsWriteProtected = False
        Me.Zusatzmodule_Daten_Gewoelle.Location = New Point(16, 30)
        Me.Zusatzmodule_Daten_Gewoelle.Name = "Zusatzmodule_Daten_Gewoelle"
        Me.Zusatzmodule_Daten_Gewoelle.Size = New Size(438, 194)
        Me.Zusatzmodule_Daten_Gewoelle.TabIndex = 3
        '
        'MapViewer
        '
        Me.MapViewer.AccessibleDescription = "Übersichtskarte mit dem Fundpunkt oder der Geometrie des Ortes."
        Me.MapViewer.AccessibleName = "Übersichtskarte"
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.FundpunktName = ""
        Me.MapViewer.IsShowButtonDrawPolygonFill = True
        Me.MapViewer.IsShowButtonSelectItems = False
        Me.MapViewer.IsShowButtonVectorVisible = True
        Me.MapViewer.IsShowButtonZoomToFundpunkt = True
        Me.MapViewer.IsShowButtonZoomToGeometries = True
        Me.MapViewer.IsShowKachelgrenzen = False
        Me.MapViewer.IsShowNoMapImage = True
        Me.MapViewer.IsShowRaster = False
        Me.MapViewer.IsShowToolTips = False
        Me.MapViewer.Location = New Point(482, 30)
        Me.MapViewer.MapFunction = Standard.GIS.MapViewer.eMapFunction.Anzeige
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New Size(439, 194)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 4
        '
        'Zusatzmodule_Details_Ort
        '
        Me.Zusatzmodule_Details_Ort.Application = Nothing
        Me.Zusatzmodule_Details_Ort.GUID_Ort = ""
        Me.Zusatzmodule_Details_Ort.Location = New Point(482, 30)
        Me.Zusatzmodule_Details_Ort.Name = "Zusatzmodule_Details_Ort"
        Me.Zusatzmodule_Details_Ort.Ort = Nothing
        Me.Zusatzmodule_Details_Ort.Size = New Size(439, 194)
        Me.Zusatzmodule_Details_Ort.TabIndex = 5
        '
        'Zusatzmodule_Details_Fische_Standard
        '
        Me.Zusatzmodule_Details_Fische_Standard.Application = Nothing
        Me.Zusatzmodule_Details_Fische_Standard.GUID_Ort = ""
        Me.Zusatzmodule_Details_Fische_Standard.Location = New Point(482, 30)
        Me.Zusatzmodule_Details_Fische_Standard.Name = "Zusatzmodule_Details_Fische_Standard"
        Me.Zusatzmodule_Details_Fische_Standard.Ort = Nothing
        Me.Zusatzmodule_Details_Fische_Standard.Size = New Size(439, 194)
        Me.Zusatzmodule_Details_Fische_Standard.TabIndex = 6
        '
        'Zusatzmodule_Details_Grossvoegel
        '
        Me.Zusatzmodule_Details_Grossvoegel.Application = Nothing
        Me.Zusatzmodule_Details_Grossvoegel.GUID_Ort = ""
        Me.Zusatzmodule_Details_Grossvoegel.Location = New Point(482, 30)
        Me.Zusatzmodule_Details_Grossvoegel.Name = "Zusatzmodule_Details_Grossvoegel"
        Me.Zusatzmodule_Details_Grossvoegel.Ort = Nothing
        Me.Zusatzmodule_Details_Grossvoegel.Size = New Size(439, 194)
        Me.Zusatzmodule_Details_Grossvoegel.TabIndex = 7
        '
        'Zusatzmodule_Details_Gewoelle
        '
        Me.Zusatzmodule_Details_Gewoelle.Application = Nothing
        Me.Zusatzmodule_Details_Gewoelle.GUID_Aufnahme = ""
        Me.Zusatzmodule_Details_Gewoelle.Location = New Point(482, 30)
        Me.Zusatzmodule_Details_Gewoelle.Name = "Zusatzmodule_Details_Gewoelle"
        Me.Zusatzmodule_Details_Gewoelle.Size = New Size(439, 194)
        Me.Zusatzmodule_Details_Gewoelle.TabIndex = 8
        '
        'Zusatzmodule_Details_Biber
        '
        Me.Zusatzmodule_Details_Biber.Application = Nothing
        Me.Zusatzmodule_Details_Biber.GUID_Ort = ""
        Me.Zusatzmodule_Details_Biber.Location = New Point(482, 30)
        Me.Zusatzmodule_Details_Biber.Name = "Zusatzmodule_Details_Biber"
        Me.Zusatzmodule_Details_Biber.Ort = Nothing
        Me.Zusatzmodule_Details_Biber.Size = New Size(439, 194)
        Me.Zusatzmodule_Details_Biber.TabIndex = 9
        '
        'Zusatzmodule_Details_Fledermaeuse
        '
        Me.Zusatzmodule_Details_Fledermaeuse.Application = Nothing
        Me.Zusatzmodule_Details_Fledermaeuse.GUID_Ort = ""
        Me.Zusatzmodule_Details_Fledermaeuse.Location = New Point(482, 30)
        Me.Zusatzmodule_Details_Fledermaeuse.Name = "Zusatzmodule_Details_Fledermaeuse"
        Me.Zusatzmodule_Details_Fledermaeuse.Ort = Nothing
        Me.Zusatzmodule_Details_Fledermaeuse.Size = New Size(439, 194)
        Me.Zusatzmodule_Details_Fledermaeuse.TabIndex = 10
        '
        'Zusatzmodule_Biberrevieritems
        '
        Me.Zusatzmodule_Biberrevieritems.Application = Nothing
        Me.Zusatzmodule_Biberrevieritems.GUID_Ort = ""
        Me.Zusatzmodule_Biberrevieritems.IsShowAllItems = False
        Me.Zusatzmodule_Biberrevieritems.Location = New Point(482, 30)
        Me.Zusatzmodule_Biberrevieritems.Name = "Zusatzmodule_Biberrevieritems"
        Me.Zusatzmodule_Biberrevieritems.Ort = Nothing
        Me.Zusatzmodule_Biberrevieritems.Size = New Size(439, 194)
        Me.Zusatzmodule_Biberrevieritems.TabIndex = 11
        '
        'Zusatzmodule_Journal
        '
        Me.Zusatzmodule_Journal.AddChildOrte = False
        Me.Zusatzmodule_Journal.Application = Nothing
        Me.Zusatzmodule_Journal.GUID_Ort = ""
        Me.Zusatzmodule_Journal.Location = New Point(482, 30)
        Me.Zusatzmodule_Journal.Name = "Zusatzmodule_Journal"
        Me.Zusatzmodule_Journal.Ort = Nothing
        Me.Zusatzmodule_Journal.Size = New Size(439, 194)
        Me.Zusatzmodule_Journal.TabIndex = 12
        '
        'Zusatzmodule_Dokumentation
        '
        Me.Zusatzmodule_Dokumentation.Application = Nothing
        Me.Zusatzmodule_Dokumentation.GUID_Ort = ""
        Me.Zusatzmodule_Dokumentation.Location = New Point(482, 30)
        Me.Zusatzmodule_Dokumentation.Name = "Zusatzmodule_Dokumentation"
        Me.Zusatzmodule_Dokumentation.Ort = Nothing
        Me.Zusatzmodule_Dokumentation.Size = New Size(439, 194)
        Me.Zusatzmodule_Dokumentation.TabIndex = 13
        '
        'RootOben
        '
        Me.RootOben.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootOben.GroupBordersVisible = False
        Me.RootOben.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOrt, Me.grpOrtsdetails})
        Me.RootOben.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.RootOben.Name = "RootOben"
        Me.RootOben.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 50.0R}})
        Me.RootOben.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Height = 100.0R}})
        Me.RootOben.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 4, 0)
        Me.RootOben.Size = New Size(937, 252)
        Me.RootOben.TextVisible = False
        '
        'grpOrt
        '
        Me.grpOrt.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpOrt.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpOrt.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDaten, Me.itemDatenFische, Me.itemDatenGrossvoegel, Me.itemDatenGewoelle})
        Me.grpOrt.Location = New Point(0, 0)
        Me.grpOrt.Name = "grpOrt"
        Me.grpOrt.OptionsTableLayoutItem.ColumnIndex = 0
        Me.grpOrt.OptionsTableLayoutItem.RowIndex = 0
        Me.grpOrt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpOrt.Size = New Size(464, 248)
        Me.grpOrt.Text = "Ortsangaben"
        '
        'itemDaten
        '
        Me.itemDaten.Control = Me.Zusatzmodule_Daten
        Me.itemDaten.Location = New Point(0, 0)
        Me.itemDaten.Name = "itemDaten"
        Me.itemDaten.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDaten.Size = New Size(442, 214)
        Me.itemDaten.TextVisible = False
        '
        'itemDatenFische
        '
        Me.itemDatenFische.Control = Me.Zusatzmodule_Daten_Fische_Standard
        Me.itemDatenFische.Location = New Point(0, 0)
        Me.itemDatenFische.Name = "itemDatenFische"
        Me.itemDatenFische.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDatenFische.Size = New Size(442, 214)
        Me.itemDatenFische.TextVisible = False
        Me.itemDatenFische.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDatenGrossvoegel
        '
        Me.itemDatenGrossvoegel.Control = Me.Zusatzmodule_Daten_Grossvoegel
        Me.itemDatenGrossvoegel.Location = New Point(0, 0)
        Me.itemDatenGrossvoegel.Name = "itemDatenGrossvoegel"
        Me.itemDatenGrossvoegel.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDatenGrossvoegel.Size = New Size(442, 214)
        Me.itemDatenGrossvoegel.TextVisible = False
        Me.itemDatenGrossvoegel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDatenGewoelle
        '
        Me.itemDatenGewoelle.Control = Me.Zusatzmodule_Daten_Gewoelle
        Me.itemDatenGewoelle.Location = New Point(0, 0)
        Me.itemDatenGewoelle.Name = "itemDatenGewoelle"
        Me.itemDatenGewoelle.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDatenGewoelle.Size = New Size(442, 214)
        Me.itemDatenGewoelle.TextVisible = False
        Me.itemDatenGewoelle.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'grpOrtsdetails
        '
        Me.grpOrtsdetails.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpOrtsdetails.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpOrtsdetails.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemMap, Me.itemDetailsOrt, Me.itemDetailsFische, Me.itemDetailsGrossvoegel, Me.itemDetailsGewoelle, Me.itemDetailsBiber, Me.itemDetailsFledermaeuse, Me.itemBiberrevieritems, Me.itemJournal, Me.itemDokumentation})
        Me.grpOrtsdetails.Location = New Point(464, 0)
        Me.grpOrtsdetails.Name = "grpOrtsdetails"
        Me.grpOrtsdetails.OptionsTableLayoutItem.ColumnIndex = 1
        Me.grpOrtsdetails.OptionsTableLayoutItem.RowIndex = 0
        Me.grpOrtsdetails.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpOrtsdetails.Size = New Size(465, 248)
        Me.grpOrtsdetails.Text = "Weitere Informationen"
        '
        'itemMap
        '
        Me.itemMap.Control = Me.MapViewer
        Me.itemMap.Location = New Point(0, 0)
        Me.itemMap.Name = "itemMap"
        Me.itemMap.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemMap.Size = New Size(443, 214)
        Me.itemMap.TextVisible = False
        '
        'itemDetailsOrt
        '
        Me.itemDetailsOrt.Control = Me.Zusatzmodule_Details_Ort
        Me.itemDetailsOrt.Location = New Point(0, 0)
        Me.itemDetailsOrt.Name = "itemDetailsOrt"
        Me.itemDetailsOrt.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDetailsOrt.Size = New Size(443, 214)
        Me.itemDetailsOrt.TextVisible = False
        Me.itemDetailsOrt.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDetailsFische
        '
        Me.itemDetailsFische.Control = Me.Zusatzmodule_Details_Fische_Standard
        Me.itemDetailsFische.Location = New Point(0, 0)
        Me.itemDetailsFische.Name = "itemDetailsFische"
        Me.itemDetailsFische.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDetailsFische.Size = New Size(443, 214)
        Me.itemDetailsFische.TextVisible = False
        Me.itemDetailsFische.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDetailsGrossvoegel
        '
        Me.itemDetailsGrossvoegel.Control = Me.Zusatzmodule_Details_Grossvoegel
        Me.itemDetailsGrossvoegel.Location = New Point(0, 0)
        Me.itemDetailsGrossvoegel.Name = "itemDetailsGrossvoegel"
        Me.itemDetailsGrossvoegel.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDetailsGrossvoegel.Size = New Size(443, 214)
        Me.itemDetailsGrossvoegel.TextVisible = False
        Me.itemDetailsGrossvoegel.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDetailsGewoelle
        '
        Me.itemDetailsGewoelle.Control = Me.Zusatzmodule_Details_Gewoelle
        Me.itemDetailsGewoelle.Location = New Point(0, 0)
        Me.itemDetailsGewoelle.Name = "itemDetailsGewoelle"
        Me.itemDetailsGewoelle.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDetailsGewoelle.Size = New Size(443, 214)
        Me.itemDetailsGewoelle.TextVisible = False
        Me.itemDetailsGewoelle.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDetailsBiber
        '
        Me.itemDetailsBiber.Control = Me.Zusatzmodule_Details_Biber
        Me.itemDetailsBiber.Location = New Point(0, 0)
        Me.itemDetailsBiber.Name = "itemDetailsBiber"
        Me.itemDetailsBiber.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDetailsBiber.Size = New Size(443, 214)
        Me.itemDetailsBiber.TextVisible = False
        Me.itemDetailsBiber.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDetailsFledermaeuse
        '
        Me.itemDetailsFledermaeuse.Control = Me.Zusatzmodule_Details_Fledermaeuse
        Me.itemDetailsFledermaeuse.Location = New Point(0, 0)
        Me.itemDetailsFledermaeuse.Name = "itemDetailsFledermaeuse"
        Me.itemDetailsFledermaeuse.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDetailsFledermaeuse.Size = New Size(443, 214)
        Me.itemDetailsFledermaeuse.TextVisible = False
        Me.itemDetailsFledermaeuse.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemBiberrevieritems
        '
        Me.itemBiberrevieritems.Control = Me.Zusatzmodule_Biberrevieritems
        Me.itemBiberrevieritems.Location = New Point(0, 0)
        Me.itemBiberrevieritems.Name = "itemBiberrevieritems"
        Me.itemBiberrevieritems.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemBiberrevieritems.Size = New Size(443, 214)
        Me.itemBiberrevieritems.TextVisible = False
        Me.itemBiberrevieritems.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemJournal
        '
        Me.itemJournal.Control = Me.Zusatzmodule_Journal
        Me.itemJournal.Location = New Point(0, 0)
        Me.itemJournal.Name = "itemJournal"
        Me.itemJournal.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemJournal.Size = New Size(443, 214)
        Me.itemJournal.TextVisible = False
        Me.itemJournal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'itemDokumentation
        '
        Me.itemDokumentation.Control = Me.Zusatzmodule_Dokumentation
        Me.itemDokumentation.Location = New Point(0, 0)
        Me.itemDokumentation.Name = "itemDokumentation"
        Me.itemDokumentation.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemDokumentation.Size = New Size(443, 214)
        Me.itemDokumentation.TextVisible = False
        Me.itemDokumentation.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutUnten
        '
        Me.LayoutUnten.Controls.Add(Me.GridGroupingControl)
        Me.LayoutUnten.Dock = DockStyle.Fill
        Me.LayoutUnten.Location = New Point(0, 0)
        Me.LayoutUnten.Name = "LayoutUnten"
        Me.LayoutUnten.Root = Me.RootUnten
        Me.LayoutUnten.Size = New Size(937, 228)
        Me.LayoutUnten.TabIndex = 1
        Me.LayoutUnten.Text = "LayoutUnten"
        '
        'GridGroupingControl
        '
        Me.GridGroupingControl.AccessibleDescription = "Beobachtungen am Ort oder zur Aufnahme; Doppelklick öffnet eine Beobachtung, das " &
    "Kontextmenü bearbeitet, kopiert und löscht"
        Me.GridGroupingControl.AccessibleName = "Beobachtungen"
        Me.GridGroupingControl.AccessibleRole = AccessibleRole.Table
        Me.GridGroupingControl.AllowUserEditColumnPositions = True
        Me.GridGroupingControl.AllowUserResizeColumns = True
        Me.GridGroupingControl.AllowUserResizeRows = False
        Me.GridGroupingControl.AppTitle = ""
        Me.GridGroupingControl.ColumnMinWidth = 100
        Me.GridGroupingControl.FilterBarModus = Standard.Controls.DevEx.GridEx.eFilterBarModus.WennSichtbar
        Me.GridGroupingControl.InternContextmenuOnHeaders_Enabled = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSchema = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowColumnSelector = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowEnableFilterBar = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRemoveColumn = False
        Me.GridGroupingControl.InternContextmenuOnHeaders_ShowRenameColumn = False
        Me.GridGroupingControl.IsCanEditCell = False
        Me.GridGroupingControl.IsReadOnly = False
        Me.GridGroupingControl.IsSetColumnsCaptions = True
        Me.GridGroupingControl.IsSetColumnsPosition = True
        Me.GridGroupingControl.IsSetColumnsWidth = True
        Me.GridGroupingControl.IsSetVisibleColumns = True
        Me.GridGroupingControl.IsShowFilterBar = False
        Me.GridGroupingControl.IsToolTipVisible = True
        Me.GridGroupingControl.IsUseAlternatingRowColor = True
        Me.GridGroupingControl.IsUseAutoColumnWidths = False
        Me.GridGroupingControl.IsUseGridLines = False
        Me.GridGroupingControl.IsUseInternColumnRemove = False
        Me.GridGroupingControl.IsUseInternColumnSelection = False
        Me.GridGroupingControl.Location = New Point(16, 30)
        Me.GridGroupingControl.MaxRowsFilterBar = 50000
        Me.GridGroupingControl.MultiSelect = True
        Me.GridGroupingControl.Name = "GridGroupingControl"
        Me.GridGroupingControl.RahmenSichtbar = False
        Me.GridGroupingControl.RegistryName = ""
        Me.GridGroupingControl.RegistryType = ""
        Me.GridGroupingControl.Size = New Size(905, 182)
        Me.GridGroupingControl.TabIndex = 0
        '
        'RootUnten
        '
        Me.RootUnten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.RootUnten.GroupBordersVisible = False
        Me.RootUnten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBeobachtungen})
        Me.RootUnten.Name = "RootUnten"
        Me.RootUnten.Padding = New DevExpress.XtraLayout.Utils.Padding(4, 4, 0, 4)
        Me.RootUnten.Size = New Size(937, 228)
        Me.RootUnten.TextVisible = False
        '
        'grpBeobachtungen
        '
        Me.grpBeobachtungen.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.grpBeobachtungen.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpBeobachtungen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.grpBeobachtungen.Location = New Point(0, 0)
        Me.grpBeobachtungen.Name = "grpBeobachtungen"
        Me.grpBeobachtungen.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpBeobachtungen.Size = New Size(929, 224)
        Me.grpBeobachtungen.Text = "Beobachtungen am Fundort"
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.GridGroupingControl
        Me.itemGrid.Location = New Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemGrid.Size = New Size(907, 190)
        Me.itemGrid.TextVisible = False
        '
        'Zusatzmodule
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Inherit
        Me.Controls.Add(Me.SplitterMain)
        Me.Name = "Zusatzmodule"
        Me.Size = New Size(937, 492)
        CType(Me.SplitterMain, ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMain.ResumeLayout(False)
        CType(Me.LayoutOben, ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutOben.ResumeLayout(False)
        CType(Me.RootOben, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDaten, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenFische, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenGrossvoegel, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenGewoelle, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOrtsdetails, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemMap, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailsOrt, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailsFische, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailsGrossvoegel, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailsGewoelle, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailsBiber, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDetailsFledermaeuse, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiberrevieritems, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJournal, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDokumentation, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutUnten, ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutUnten.ResumeLayout(False)
        CType(Me.GridGroupingControl, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RootUnten, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeobachtungen, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
End Namespace
