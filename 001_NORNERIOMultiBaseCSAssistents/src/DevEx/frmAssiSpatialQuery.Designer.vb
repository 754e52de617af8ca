Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiSpatialQuery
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

    ' Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    ' Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    ' Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_DataSource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDataSource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDataSource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDataSource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemOptFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemOptDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDataSource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Geometries = New DevExpress.XtraWizard.WizardPage()
        Me.lcGeometries = New DevExpress.XtraLayout.LayoutControl()
        Me.SplitterMap = New NORNERIO.Standard.Controls.DevEx.SplitterEx()
        Me.lstGeometries = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.MapViewer = New NORNERIO.MultiBaseCS.BaseClasses.MapViewer()
        Me.chkAddBuffer = New DevExpress.XtraEditors.CheckEdit()
        Me.cboBuffer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootGeometries = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpGeometrien = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSplitterMap = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpBuffer = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAddBuffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBuffer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Filterergebnis = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilterergebnis = New DevExpress.XtraLayout.LayoutControl()
        Me.chkAddFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdLoadSQLStatementList = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdLoadSQLStatementDataBase = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSaveFilter = New DevExpress.XtraEditors.SimpleButton()
        Me.txtSQLStatement = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.chkAddWebTileMapBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAddWebTileMapGeometries = New DevExpress.XtraEditors.CheckEdit()
        Me.chkClearWebTileMap = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCreateArtenliste = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFilterergebnis = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptions = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptionsKopf = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAddFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOptionsKopf = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemLoadSQLStatementList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemLoadSQLStatementDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSaveFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSQLStatement = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddWebTileMapBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAddWebTileMapGeometries = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemClearWebTileMap = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCreateArtenliste = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_DataSource.SuspendLayout()
        CType(Me.lcDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDataSource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOptFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemOptDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDataSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Geometries.SuspendLayout()
        CType(Me.lcGeometries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcGeometries.SuspendLayout()
        CType(Me.SplitterMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitterMap.SuspendLayout()
        CType(Me.chkAddBuffer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootGeometries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpGeometrien, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSplitterMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filterergebnis.SuspendLayout()
        CType(Me.lcFilterergebnis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilterergebnis.SuspendLayout()
        CType(Me.chkAddFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQLStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddWebTileMapBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAddWebTileMapGeometries.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClearWebTileMap.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreateArtenliste.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilterergebnis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptionsKopf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptionsKopf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLoadSQLStatementList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLoadSQLStatementDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSaveFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSQLStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddWebTileMapBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAddWebTileMapGeometries, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemClearWebTileMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCreateArtenliste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.Controls.Add(Me.Page_DataSource)
        Me.WizardControl.Controls.Add(Me.Page_Geometries)
        Me.WizardControl.Controls.Add(Me.Page_Filterergebnis)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_DataSource, Me.Page_Geometries, Me.Page_Filterergebnis})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.Text = "Räumlicher Filter"
        '
        'Page_DataSource
        '
        Me.Page_DataSource.Controls.Add(Me.lcDataSource)
        Me.Page_DataSource.DescriptionText = "Legen Sie die Datenquelle für die Filterung fest."
        Me.Page_DataSource.Name = "Page_DataSource"
        Me.Page_DataSource.Size = New System.Drawing.Size(666, 353)
        Me.Page_DataSource.Text = "Datenquelle"
        '
        'lcDataSource
        '
        Me.lcDataSource.Controls.Add(Me.optFilter)
        Me.lcDataSource.Controls.Add(Me.optDataBase)
        Me.lcDataSource.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDataSource.Location = New System.Drawing.Point(0, 0)
        Me.lcDataSource.Name = "lcDataSource"
        Me.lcDataSource.Root = Me.rootDataSource
        Me.lcDataSource.Size = New System.Drawing.Size(666, 353)
        Me.lcDataSource.TabIndex = 0
        Me.lcDataSource.Text = "lcDataSource"
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Filtert nur die Datensätze, die der aktuelle Filter übrig lässt."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.Location = New System.Drawing.Point(24, 44)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "&Aktueller Filter"
        Me.optFilter.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(622, 20)
        Me.optFilter.TabIndex = 0
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Filtert über den gesamten Datenbestand."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.EditValue = True
        Me.optDataBase.Location = New System.Drawing.Point(24, 69)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "&Gesamte Datenbank"
        Me.optDataBase.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(622, 20)
        Me.optDataBase.TabIndex = 1
        Me.optDataBase.TabStop = False
        '
        'rootDataSource
        '
        Me.rootDataSource.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootDataSource.GroupBordersVisible = False
        Me.rootDataSource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDataSource})
        Me.rootDataSource.Name = "rootDataSource"
        Me.rootDataSource.Size = New System.Drawing.Size(666, 353)
        Me.rootDataSource.TextVisible = False
        '
        'grpDataSource
        '
        Me.grpDataSource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemOptFilter, Me.itemOptDataBase, Me.leerDataSource})
        Me.grpDataSource.Location = New System.Drawing.Point(0, 0)
        Me.grpDataSource.Name = "grpDataSource"
        Me.grpDataSource.Size = New System.Drawing.Size(646, 333)
        Me.grpDataSource.Text = "Datenquelle festlegen"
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
        'leerDataSource
        '
        Me.leerDataSource.AllowHotTrack = False
        Me.leerDataSource.Location = New System.Drawing.Point(0, 50)
        Me.leerDataSource.Name = "leerDataSource"
        Me.leerDataSource.Size = New System.Drawing.Size(622, 251)
        '
        'Page_Geometries
        '
        Me.Page_Geometries.Controls.Add(Me.lcGeometries)
        Me.Page_Geometries.DescriptionText = "Erstellen Sie Ihre Filtergeometrien oder fügen Sie diese aus anderen Quellen hinz" &
    "u. Fügen Sie optional einen Puffer hinzu."
        Me.Page_Geometries.Name = "Page_Geometries"
        Me.Page_Geometries.Size = New System.Drawing.Size(666, 353)
        Me.Page_Geometries.Text = "Filtergeometrien"
        '
        'lcGeometries
        '
        Me.lcGeometries.Controls.Add(Me.SplitterMap)
        Me.lcGeometries.Controls.Add(Me.chkAddBuffer)
        Me.lcGeometries.Controls.Add(Me.cboBuffer)
        Me.lcGeometries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcGeometries.Location = New System.Drawing.Point(0, 0)
        Me.lcGeometries.Name = "lcGeometries"
        Me.lcGeometries.Root = Me.rootGeometries
        Me.lcGeometries.Size = New System.Drawing.Size(666, 353)
        Me.lcGeometries.TabIndex = 0
        Me.lcGeometries.Text = "lcGeometries"
        '
        'SplitterMap
        '
        Me.SplitterMap.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.Panel2
        Me.SplitterMap.Horizontal = True
        Me.SplitterMap.Location = New System.Drawing.Point(24, 76)
        Me.SplitterMap.Name = "SplitterMap"
        Me.SplitterMap.Panel1.Controls.Add(Me.lstGeometries)
        Me.SplitterMap.Panel1.Text = "Panel1"
        Me.SplitterMap.Panel2.Controls.Add(Me.MapViewer)
        Me.SplitterMap.Panel2.MinSize = 250
        Me.SplitterMap.Panel2.Text = "Panel2"
        Me.SplitterMap.Size = New System.Drawing.Size(622, 227)
        Me.SplitterMap.SplitterPosition = 250
        Me.SplitterMap.TabIndex = 8
        '
        'lstGeometries
        '
        Me.lstGeometries.AccessibleDescription = "Die Geometrien, nach denen gefiltert wird."
        Me.lstGeometries.AccessibleName = "Filtergeometrien"
        Me.lstGeometries.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstGeometries.Location = New System.Drawing.Point(0, 0)
        Me.lstGeometries.Name = "lstGeometries"
        Me.lstGeometries.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstGeometries.Size = New System.Drawing.Size(367, 227)
        Me.lstGeometries.TabIndex = 0
        '
        'MapViewer
        '
        Me.MapViewer.AllowNoBackgroundMap = True
        Me.MapViewer.Dock = System.Windows.Forms.DockStyle.Fill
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
        Me.MapViewer.Location = New System.Drawing.Point(0, 0)
        Me.MapViewer.MapFunction = NORNERIO.Standard.GIS.MapViewer.eMapFunction.Standard
        Me.MapViewer.Name = "MapViewer"
        Me.MapViewer.Size = New System.Drawing.Size(250, 227)
        Me.MapViewer.StatusBarVisible = False
        Me.MapViewer.TabIndex = 0
        Me.MapViewer.TabStop = False
        Me.MapViewer.ToolBarVisible = False
        '
        'chkAddBuffer
        '
        Me.chkAddBuffer.AccessibleDescription = "Legt fest, ob die Geometrien vor der Filterung um einen Puffer erweitert werden."
        Me.chkAddBuffer.AccessibleName = "Puffer hinzufügen"
        Me.chkAddBuffer.Location = New System.Drawing.Point(24, 307)
        Me.chkAddBuffer.Name = "chkAddBuffer"
        Me.chkAddBuffer.Properties.Caption = "&Puffer hinzufügen (in m)"
        Me.chkAddBuffer.Size = New System.Drawing.Size(180, 20)
        Me.chkAddBuffer.TabIndex = 9
        '
        'cboBuffer
        '
        Me.cboBuffer.AccessibleDescription = "Weite des Puffers in Metern."
        Me.cboBuffer.AccessibleName = "Pufferweite in m"
        Me.cboBuffer.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBuffer.AllowedChars = "0123456789"
        Me.cboBuffer.IsButtonVisible = False
        Me.cboBuffer.Location = New System.Drawing.Point(208, 307)
        Me.cboBuffer.Name = "cboBuffer"
        Me.cboBuffer.Size = New System.Drawing.Size(438, 20)
        Me.cboBuffer.TabIndex = 10
        Me.cboBuffer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        '
        'rootGeometries
        '
        Me.rootGeometries.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootGeometries.GroupBordersVisible = False
        Me.rootGeometries.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpGeometrien})
        Me.rootGeometries.Name = "rootGeometries"
        Me.rootGeometries.Size = New System.Drawing.Size(666, 353)
        Me.rootGeometries.TextVisible = False
        '
        'grpGeometrien
        '
        Me.grpGeometrien.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSplitterMap, Me.grpBuffer})
        Me.grpGeometrien.Location = New System.Drawing.Point(0, 0)
        Me.grpGeometrien.Name = "grpGeometrien"
        Me.grpGeometrien.Size = New System.Drawing.Size(646, 333)
        Me.grpGeometrien.Text = "Filtergeometrien"
        '
        'itemSplitterMap
        '
        Me.itemSplitterMap.Control = Me.SplitterMap
        Me.itemSplitterMap.Location = New System.Drawing.Point(0, 0)
        Me.itemSplitterMap.Name = "itemSplitterMap"
        Me.itemSplitterMap.Size = New System.Drawing.Size(622, 263)
        Me.itemSplitterMap.TextVisible = False
        '
        'grpBuffer
        '
        Me.grpBuffer.GroupBordersVisible = False
        Me.grpBuffer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAddBuffer, Me.itemBuffer})
        Me.grpBuffer.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpBuffer.Location = New System.Drawing.Point(0, 263)
        Me.grpBuffer.Name = "grpBuffer"
        Me.grpBuffer.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Width = 0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}})
        Me.grpBuffer.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0R}})
        Me.grpBuffer.Size = New System.Drawing.Size(622, 25)
        Me.grpBuffer.TextVisible = False
        '
        'itemAddBuffer
        '
        Me.itemAddBuffer.Control = Me.chkAddBuffer
        Me.itemAddBuffer.Location = New System.Drawing.Point(0, 0)
        Me.itemAddBuffer.MaxSize = New System.Drawing.Size(184, 25)
        Me.itemAddBuffer.MinSize = New System.Drawing.Size(184, 25)
        Me.itemAddBuffer.Name = "itemAddBuffer"
        Me.itemAddBuffer.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemAddBuffer.Size = New System.Drawing.Size(184, 25)
        Me.itemAddBuffer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAddBuffer.TextVisible = False
        '
        'itemBuffer
        '
        Me.itemBuffer.Control = Me.cboBuffer
        Me.itemBuffer.Location = New System.Drawing.Point(184, 0)
        Me.itemBuffer.Name = "itemBuffer"
        Me.itemBuffer.OptionsTableLayoutItem.ColumnIndex = 1
        Me.itemBuffer.Size = New System.Drawing.Size(438, 25)
        Me.itemBuffer.TextVisible = False
        '
        'Page_Filterergebnis
        '
        Me.Page_Filterergebnis.Controls.Add(Me.lcFilterergebnis)
        Me.Page_Filterergebnis.DescriptionText = "Legen Sie weitere Filter- und Ausgabeoptionen fest."
        Me.Page_Filterergebnis.Name = "Page_Filterergebnis"
        Me.Page_Filterergebnis.Size = New System.Drawing.Size(666, 353)
        Me.Page_Filterergebnis.Text = "Filter- und Ausgabeoptionen"
        '
        'lcFilterergebnis
        '
        Me.lcFilterergebnis.Controls.Add(Me.chkAddFilter)
        Me.lcFilterergebnis.Controls.Add(Me.cmdLoadSQLStatementList)
        Me.lcFilterergebnis.Controls.Add(Me.cmdLoadSQLStatementDataBase)
        Me.lcFilterergebnis.Controls.Add(Me.cmdSaveFilter)
        Me.lcFilterergebnis.Controls.Add(Me.txtSQLStatement)
        Me.lcFilterergebnis.Controls.Add(Me.chkAddWebTileMapBeobachtungen)
        Me.lcFilterergebnis.Controls.Add(Me.chkAddWebTileMapGeometries)
        Me.lcFilterergebnis.Controls.Add(Me.chkClearWebTileMap)
        Me.lcFilterergebnis.Controls.Add(Me.chkCreateArtenliste)
        Me.lcFilterergebnis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilterergebnis.Location = New System.Drawing.Point(0, 0)
        Me.lcFilterergebnis.Name = "lcFilterergebnis"
        Me.lcFilterergebnis.Root = Me.rootFilterergebnis
        Me.lcFilterergebnis.Size = New System.Drawing.Size(666, 353)
        Me.lcFilterergebnis.TabIndex = 0
        Me.lcFilterergebnis.Text = "lcFilterergebnis"
        '
        'chkAddFilter
        '
        Me.chkAddFilter.AccessibleDescription = "Legt fest, ob das Filterergebnis zusätzlich über ein SQL-Statement eingeschränkt" &
    " wird."
        Me.chkAddFilter.AccessibleName = "Filterergebnis weiter einschränken"
        Me.chkAddFilter.Location = New System.Drawing.Point(24, 44)
        Me.chkAddFilter.Name = "chkAddFilter"
        Me.chkAddFilter.Properties.Caption = "Filterergebnis weiter &einschränken (SQL-Statement)"
        Me.chkAddFilter.Size = New System.Drawing.Size(330, 20)
        Me.chkAddFilter.TabIndex = 0
        '
        'cmdLoadSQLStatementList
        '
        Me.cmdLoadSQLStatementList.AccessibleDescription = "Übernimmt das SQL-Statement der aktuellen Listenansicht."
        Me.cmdLoadSQLStatementList.AccessibleName = "Statement aus Listenansicht"
        Me.cmdLoadSQLStatementList.Location = New System.Drawing.Point(578, 44)
        Me.cmdLoadSQLStatementList.Name = "cmdLoadSQLStatementList"
        Me.cmdLoadSQLStatementList.Size = New System.Drawing.Size(26, 26)
        Me.cmdLoadSQLStatementList.TabIndex = 1
        '
        'cmdLoadSQLStatementDataBase
        '
        Me.cmdLoadSQLStatementDataBase.AccessibleDescription = "Lädt ein gespeichertes SQL-Statement aus der Datenbank."
        Me.cmdLoadSQLStatementDataBase.AccessibleName = "Statement aus Datenbank"
        Me.cmdLoadSQLStatementDataBase.Location = New System.Drawing.Point(612, 44)
        Me.cmdLoadSQLStatementDataBase.Name = "cmdLoadSQLStatementDataBase"
        Me.cmdLoadSQLStatementDataBase.Size = New System.Drawing.Size(26, 26)
        Me.cmdLoadSQLStatementDataBase.TabIndex = 2
        '
        'cmdSaveFilter
        '
        Me.cmdSaveFilter.AccessibleDescription = "Sichert den räumlichen Filter in eine XML-Datei."
        Me.cmdSaveFilter.AccessibleName = "Filter sichern"
        Me.cmdSaveFilter.Location = New System.Drawing.Point(646, 44)
        Me.cmdSaveFilter.Name = "cmdSaveFilter"
        Me.cmdSaveFilter.Size = New System.Drawing.Size(26, 26)
        Me.cmdSaveFilter.TabIndex = 3
        '
        'txtSQLStatement
        '
        Me.txtSQLStatement.AccessibleDescription = "Das SQL-Statement, mit dem das Filterergebnis weiter eingeschränkt wird."
        Me.txtSQLStatement.AccessibleName = "SQL-Statement"
        Me.txtSQLStatement.IsReadOnly = True
        Me.txtSQLStatement.Location = New System.Drawing.Point(24, 76)
        Me.txtSQLStatement.Name = "txtSQLStatement"
        Me.txtSQLStatement.Size = New System.Drawing.Size(622, 127)
        Me.txtSQLStatement.TabIndex = 4
        '
        'chkAddWebTileMapBeobachtungen
        '
        Me.chkAddWebTileMapBeobachtungen.AccessibleDescription = "Legt fest, ob die gefundenen Beobachtungen in der WebTile-Karte erscheinen."
        Me.chkAddWebTileMapBeobachtungen.AccessibleName = "Beobachtungen in der WebTile-Karte anzeigen"
        Me.chkAddWebTileMapBeobachtungen.Location = New System.Drawing.Point(24, 207)
        Me.chkAddWebTileMapBeobachtungen.Name = "chkAddWebTileMapBeobachtungen"
        Me.chkAddWebTileMapBeobachtungen.Properties.Caption = "&Beobachtungen in der WebTile-Karte anzeigen"
        Me.chkAddWebTileMapBeobachtungen.Size = New System.Drawing.Size(622, 20)
        Me.chkAddWebTileMapBeobachtungen.TabIndex = 5
        '
        'chkAddWebTileMapGeometries
        '
        Me.chkAddWebTileMapGeometries.AccessibleDescription = "Legt fest, ob die Filtergeometrien in der WebTile-Karte erscheinen."
        Me.chkAddWebTileMapGeometries.AccessibleName = "Filtergeometrien in der WebTile-Karte anzeigen"
        Me.chkAddWebTileMapGeometries.Location = New System.Drawing.Point(24, 232)
        Me.chkAddWebTileMapGeometries.Name = "chkAddWebTileMapGeometries"
        Me.chkAddWebTileMapGeometries.Properties.Caption = "&Filtergeometrien in der WebTile-Karte anzeigen"
        Me.chkAddWebTileMapGeometries.Size = New System.Drawing.Size(622, 20)
        Me.chkAddWebTileMapGeometries.TabIndex = 6
        '
        'chkClearWebTileMap
        '
        Me.chkClearWebTileMap.AccessibleDescription = "Legt fest, ob die vorhandenen Ebenen der WebTile-Karte vorher entfernt werden."
        Me.chkClearWebTileMap.AccessibleName = "Vorhandene Layer entfernen"
        Me.chkClearWebTileMap.Location = New System.Drawing.Point(24, 257)
        Me.chkClearWebTileMap.Name = "chkClearWebTileMap"
        Me.chkClearWebTileMap.Properties.Caption = "&Vorhandene Layer aus der WebTile-Karte entfernen"
        Me.chkClearWebTileMap.Size = New System.Drawing.Size(622, 20)
        Me.chkClearWebTileMap.TabIndex = 7
        '
        'chkCreateArtenliste
        '
        Me.chkCreateArtenliste.AccessibleDescription = "Legt fest, ob zum Filterergebnis eine gruppierte Artenliste entsteht."
        Me.chkCreateArtenliste.AccessibleName = "Gruppierte Artenliste erstellen"
        Me.chkCreateArtenliste.Location = New System.Drawing.Point(24, 282)
        Me.chkCreateArtenliste.Name = "chkCreateArtenliste"
        Me.chkCreateArtenliste.Properties.Caption = "&Gruppierte Artenliste erstellen"
        Me.chkCreateArtenliste.Size = New System.Drawing.Size(622, 20)
        Me.chkCreateArtenliste.TabIndex = 8
        '
        'rootFilterergebnis
        '
        Me.rootFilterergebnis.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.rootFilterergebnis.GroupBordersVisible = False
        Me.rootFilterergebnis.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptions})
        Me.rootFilterergebnis.Name = "rootFilterergebnis"
        Me.rootFilterergebnis.Size = New System.Drawing.Size(666, 353)
        Me.rootFilterergebnis.TextVisible = False
        '
        'grpOptions
        '
        Me.grpOptions.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptionsKopf, Me.itemSQLStatement, Me.itemAddWebTileMapBeobachtungen, Me.itemAddWebTileMapGeometries, Me.itemClearWebTileMap, Me.itemCreateArtenliste})
        Me.grpOptions.Location = New System.Drawing.Point(0, 0)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(646, 333)
        Me.grpOptions.Text = "Weitere Optionen"
        '
        'grpOptionsKopf
        '
        Me.grpOptionsKopf.GroupBordersVisible = False
        Me.grpOptionsKopf.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAddFilter, Me.leerOptionsKopf, Me.itemLoadSQLStatementList, Me.itemLoadSQLStatementDataBase, Me.itemSaveFilter})
        Me.grpOptionsKopf.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        Me.grpOptionsKopf.Location = New System.Drawing.Point(0, 0)
        Me.grpOptionsKopf.Name = "grpOptionsKopf"
        Me.grpOptionsKopf.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Width = 0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.Percent, .Width = 100.0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Width = 0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Width = 0R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Width = 0R}})
        Me.grpOptionsKopf.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = System.Windows.Forms.SizeType.AutoSize, .Height = 0R}})
        Me.grpOptionsKopf.Size = New System.Drawing.Size(622, 32)
        Me.grpOptionsKopf.TextVisible = False
        '
        'itemAddFilter
        '
        Me.itemAddFilter.Control = Me.chkAddFilter
        Me.itemAddFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemAddFilter.MaxSize = New System.Drawing.Size(334, 30)
        Me.itemAddFilter.MinSize = New System.Drawing.Size(334, 30)
        Me.itemAddFilter.Name = "itemAddFilter"
        Me.itemAddFilter.OptionsTableLayoutItem.ColumnIndex = 0
        Me.itemAddFilter.Size = New System.Drawing.Size(334, 30)
        Me.itemAddFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAddFilter.TextVisible = False
        '
        'leerOptionsKopf
        '
        Me.leerOptionsKopf.AllowHotTrack = False
        Me.leerOptionsKopf.Location = New System.Drawing.Point(334, 0)
        Me.leerOptionsKopf.Name = "leerOptionsKopf"
        Me.leerOptionsKopf.OptionsTableLayoutItem.ColumnIndex = 1
        Me.leerOptionsKopf.Size = New System.Drawing.Size(186, 30)
        '
        'itemLoadSQLStatementList
        '
        Me.itemLoadSQLStatementList.Control = Me.cmdLoadSQLStatementList
        Me.itemLoadSQLStatementList.Location = New System.Drawing.Point(520, 0)
        Me.itemLoadSQLStatementList.MaxSize = New System.Drawing.Size(30, 30)
        Me.itemLoadSQLStatementList.MinSize = New System.Drawing.Size(30, 30)
        Me.itemLoadSQLStatementList.Name = "itemLoadSQLStatementList"
        Me.itemLoadSQLStatementList.OptionsTableLayoutItem.ColumnIndex = 2
        Me.itemLoadSQLStatementList.Size = New System.Drawing.Size(30, 30)
        Me.itemLoadSQLStatementList.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLoadSQLStatementList.TextVisible = False
        '
        'itemLoadSQLStatementDataBase
        '
        Me.itemLoadSQLStatementDataBase.Control = Me.cmdLoadSQLStatementDataBase
        Me.itemLoadSQLStatementDataBase.Location = New System.Drawing.Point(554, 0)
        Me.itemLoadSQLStatementDataBase.MaxSize = New System.Drawing.Size(30, 30)
        Me.itemLoadSQLStatementDataBase.MinSize = New System.Drawing.Size(30, 30)
        Me.itemLoadSQLStatementDataBase.Name = "itemLoadSQLStatementDataBase"
        Me.itemLoadSQLStatementDataBase.OptionsTableLayoutItem.ColumnIndex = 3
        Me.itemLoadSQLStatementDataBase.Size = New System.Drawing.Size(30, 30)
        Me.itemLoadSQLStatementDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemLoadSQLStatementDataBase.TextVisible = False
        '
        'itemSaveFilter
        '
        Me.itemSaveFilter.Control = Me.cmdSaveFilter
        Me.itemSaveFilter.Location = New System.Drawing.Point(588, 0)
        Me.itemSaveFilter.MaxSize = New System.Drawing.Size(30, 30)
        Me.itemSaveFilter.MinSize = New System.Drawing.Size(30, 30)
        Me.itemSaveFilter.Name = "itemSaveFilter"
        Me.itemSaveFilter.OptionsTableLayoutItem.ColumnIndex = 4
        Me.itemSaveFilter.Size = New System.Drawing.Size(30, 30)
        Me.itemSaveFilter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSaveFilter.TextVisible = False
        '
        'itemSQLStatement
        '
        Me.itemSQLStatement.Control = Me.txtSQLStatement
        Me.itemSQLStatement.Location = New System.Drawing.Point(0, 32)
        Me.itemSQLStatement.Name = "itemSQLStatement"
        Me.itemSQLStatement.Size = New System.Drawing.Size(622, 131)
        Me.itemSQLStatement.TextVisible = False
        '
        'itemAddWebTileMapBeobachtungen
        '
        Me.itemAddWebTileMapBeobachtungen.Control = Me.chkAddWebTileMapBeobachtungen
        Me.itemAddWebTileMapBeobachtungen.Location = New System.Drawing.Point(0, 163)
        Me.itemAddWebTileMapBeobachtungen.Name = "itemAddWebTileMapBeobachtungen"
        Me.itemAddWebTileMapBeobachtungen.Size = New System.Drawing.Size(622, 25)
        Me.itemAddWebTileMapBeobachtungen.TextVisible = False
        '
        'itemAddWebTileMapGeometries
        '
        Me.itemAddWebTileMapGeometries.Control = Me.chkAddWebTileMapGeometries
        Me.itemAddWebTileMapGeometries.Location = New System.Drawing.Point(0, 188)
        Me.itemAddWebTileMapGeometries.Name = "itemAddWebTileMapGeometries"
        Me.itemAddWebTileMapGeometries.Size = New System.Drawing.Size(622, 25)
        Me.itemAddWebTileMapGeometries.TextVisible = False
        '
        'itemClearWebTileMap
        '
        Me.itemClearWebTileMap.Control = Me.chkClearWebTileMap
        Me.itemClearWebTileMap.Location = New System.Drawing.Point(0, 213)
        Me.itemClearWebTileMap.Name = "itemClearWebTileMap"
        Me.itemClearWebTileMap.Size = New System.Drawing.Size(622, 25)
        Me.itemClearWebTileMap.TextVisible = False
        '
        'itemCreateArtenliste
        '
        Me.itemCreateArtenliste.Control = Me.chkCreateArtenliste
        Me.itemCreateArtenliste.Location = New System.Drawing.Point(0, 238)
        Me.itemCreateArtenliste.Name = "itemCreateArtenliste"
        Me.itemCreateArtenliste.Size = New System.Drawing.Size(622, 63)
        Me.itemCreateArtenliste.TextVisible = False
        '
        'frmAssiSpatialQuery
        '
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiSpatialQuery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Räumlicher Filter"
        CType(Me.itemCreateArtenliste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemClearWebTileMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddWebTileMapGeometries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddWebTileMapBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSQLStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSaveFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLoadSQLStatementDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLoadSQLStatementList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOptionsKopf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptionsKopf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilterergebnis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreateArtenliste.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClearWebTileMap.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddWebTileMapGeometries.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddWebTileMapBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQLStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilterergebnis.ResumeLayout(False)
        CType(Me.lcFilterergebnis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filterergebnis.ResumeLayout(False)
        CType(Me.itemBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAddBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSplitterMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpGeometrien, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootGeometries, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAddBuffer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitterMap.ResumeLayout(False)
        CType(Me.SplitterMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcGeometries.ResumeLayout(False)
        CType(Me.lcGeometries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Geometries.ResumeLayout(False)
        CType(Me.leerDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOptDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemOptFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDataSource.ResumeLayout(False)
        CType(Me.lcDataSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataSource.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_DataSource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDataSource As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDataSource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDataSource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemOptFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOptDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDataSource As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Geometries As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcGeometries As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SplitterMap As Standard.Controls.DevEx.SplitterEx
    Friend WithEvents lstGeometries As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents MapViewer As BaseClasses.MapViewer
    Friend WithEvents chkAddBuffer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboBuffer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootGeometries As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpGeometrien As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSplitterMap As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpBuffer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAddBuffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBuffer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Filterergebnis As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilterergebnis As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkAddFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdLoadSQLStatementList As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdLoadSQLStatementDataBase As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSaveFilter As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtSQLStatement As Standard.Controls.DevEx.EingabeTextMemo
    Friend WithEvents chkAddWebTileMapBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkAddWebTileMapGeometries As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkClearWebTileMap As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCreateArtenliste As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootFilterergebnis As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptions As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptionsKopf As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAddFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptionsKopf As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemLoadSQLStatementList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemLoadSQLStatementDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSaveFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSQLStatement As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAddWebTileMapBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAddWebTileMapGeometries As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemClearWebTileMap As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCreateArtenliste As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
