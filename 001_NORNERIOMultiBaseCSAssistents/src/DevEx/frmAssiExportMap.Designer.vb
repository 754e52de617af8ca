Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportMap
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
        Me.PageMapType = New DevExpress.XtraWizard.WizardPage()
        Me.lcMapType = New DevExpress.XtraLayout.LayoutControl()
        Me.optMapType_Fundpunktkarte = New DevExpress.XtraEditors.CheckEdit()
        Me.optMapType_AnzahlKarteArten = New DevExpress.XtraEditors.CheckEdit()
        Me.optMapType_AnzahlKarteBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.optMapType_ZeitraumkarteDiagramme = New DevExpress.XtraEditors.CheckEdit()
        Me.optMapType_ZeitraumkarteIcons = New DevExpress.XtraEditors.CheckEdit()
        Me.optMapType_Nachweissicherheit = New DevExpress.XtraEditors.CheckEdit()
        Me.rootMapType = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMapType = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFundpunktkarte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAnzahlBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZeitraumDiagramme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZeitraumIcons = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemNachweissicherheit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerMapType = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.PageTemplates = New DevExpress.XtraWizard.WizardPage()
        Me.lcTemplates = New DevExpress.XtraLayout.LayoutControl()
        Me.lstTemplates = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.picTemplate = New DevExpress.XtraEditors.PictureEdit()
        Me.txtTemplate = New DevExpress.XtraEditors.MemoEdit()
        Me.rootTemplates = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpTemplates = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTemplates = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpVorschau = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemVorschaubild = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBeschreibung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PageExport = New DevExpress.XtraWizard.WizardPage()
        Me.lcExport = New DevExpress.XtraLayout.LayoutControl()
        Me.PropertyGrid_Export = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.rootExport = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpExport = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPropertyExport = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PageLayer = New DevExpress.XtraWizard.WizardPage()
        Me.lcLayer = New DevExpress.XtraLayout.LayoutControl()
        Me.lstLayer = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.PropertyGrid_Layer = New NORNERIO.Standard.Controls.DevEx.PropertyGrid()
        Me.rootLayer = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLayer = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLstLayer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPropertyLayer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PageSaveTemplate = New DevExpress.XtraWizard.WizardPage()
        Me.lcSaveTemplate = New DevExpress.XtraLayout.LayoutControl()
        Me.cmdSaveTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdSaveNewTemplate = New DevExpress.XtraEditors.SimpleButton()
        Me.rootSaveTemplate = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpSaveTemplate = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSaveTemplate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerSaveTemplate = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemSaveNewTemplate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerSaveNewTemplate = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.leerSaveTemplateUnten = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.PageMapType.SuspendLayout()
        CType(Me.lcMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMapType.SuspendLayout()
        CType(Me.optMapType_Fundpunktkarte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMapType_AnzahlKarteArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMapType_AnzahlKarteBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMapType_ZeitraumkarteDiagramme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMapType_ZeitraumkarteIcons.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMapType_Nachweissicherheit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFundpunktkarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzahlBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumDiagramme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumIcons, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemNachweissicherheit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerMapType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageTemplates.SuspendLayout()
        CType(Me.lcTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcTemplates.SuspendLayout()
        CType(Me.picTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpVorschau, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemVorschaubild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageExport.SuspendLayout()
        CType(Me.lcExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcExport.SuspendLayout()
        CType(Me.PropertyGrid_Export, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPropertyExport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageLayer.SuspendLayout()
        CType(Me.lcLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcLayer.SuspendLayout()
        CType(Me.PropertyGrid_Layer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLstLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPropertyLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PageSaveTemplate.SuspendLayout()
        CType(Me.lcSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcSaveTemplate.SuspendLayout()
        CType(Me.rootSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerSaveTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSaveNewTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerSaveNewTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerSaveTemplateUnten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export einer Karte aus einer Kartenvorlage."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.PageMapType)
        Me.WizardControl.Controls.Add(Me.PageTemplates)
        Me.WizardControl.Controls.Add(Me.PageExport)
        Me.WizardControl.Controls.Add(Me.PageLayer)
        Me.WizardControl.Controls.Add(Me.PageSaveTemplate)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.HilfeSichtbar = True
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.PageMapType, Me.PageTemplates, Me.PageExport, Me.PageLayer, Me.PageSaveTemplate})
        Me.WizardControl.Size = New System.Drawing.Size(800, 600)
        Me.WizardControl.TabIndex = 0
        '
        'PageMapType
        '
        Me.PageMapType.AllowBack = False
        Me.PageMapType.Controls.Add(Me.lcMapType)
        Me.PageMapType.DescriptionText = "Wählen Sie den zu exportierenden Kartentyp und die gewünschte Rasterweite aus."
        Me.PageMapType.Name = "PageMapType"
        Me.PageMapType.Size = New System.Drawing.Size(766, 433)
        Me.PageMapType.Text = "Kartenexport"
        '
        'lcMapType
        '
        Me.lcMapType.Controls.Add(Me.optMapType_Fundpunktkarte)
        Me.lcMapType.Controls.Add(Me.optMapType_AnzahlKarteArten)
        Me.lcMapType.Controls.Add(Me.optMapType_AnzahlKarteBeobachtungen)
        Me.lcMapType.Controls.Add(Me.optMapType_ZeitraumkarteDiagramme)
        Me.lcMapType.Controls.Add(Me.optMapType_ZeitraumkarteIcons)
        Me.lcMapType.Controls.Add(Me.optMapType_Nachweissicherheit)
        Me.lcMapType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMapType.Location = New System.Drawing.Point(0, 0)
        Me.lcMapType.Name = "lcMapType"
        Me.lcMapType.Root = Me.rootMapType
        Me.lcMapType.Size = New System.Drawing.Size(766, 433)
        Me.lcMapType.TabIndex = 0
        Me.lcMapType.Text = "lcMapType"
        '
        'optMapType_Fundpunktkarte
        '
        Me.optMapType_Fundpunktkarte.AccessibleDescription = "Erzeugt eine Karte mit den einzelnen Fundpunkten oder deren Rasterzellen."
        Me.optMapType_Fundpunktkarte.AccessibleName = "Fundpunktkarte / Rasterkarte"
        Me.optMapType_Fundpunktkarte.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMapType_Fundpunktkarte.Location = New System.Drawing.Point(26, 38)
        Me.optMapType_Fundpunktkarte.Name = "optMapType_Fundpunktkarte"
        Me.optMapType_Fundpunktkarte.Properties.Caption = "&Fundpunktkarte / Rasterkarte"
        Me.optMapType_Fundpunktkarte.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMapType_Fundpunktkarte.Properties.RadioGroupIndex = 1
        Me.optMapType_Fundpunktkarte.Size = New System.Drawing.Size(714, 20)
        Me.optMapType_Fundpunktkarte.StyleController = Me.lcMapType
        Me.optMapType_Fundpunktkarte.TabIndex = 0
        '
        'optMapType_AnzahlKarteArten
        '
        Me.optMapType_AnzahlKarteArten.AccessibleDescription = "Erzeugt eine Karte mit der Anzahl der Arten je Rastereinheit."
        Me.optMapType_AnzahlKarteArten.AccessibleName = "Anzahlkarte: Arten pro Rastereinheit"
        Me.optMapType_AnzahlKarteArten.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMapType_AnzahlKarteArten.Location = New System.Drawing.Point(26, 63)
        Me.optMapType_AnzahlKarteArten.Name = "optMapType_AnzahlKarteArten"
        Me.optMapType_AnzahlKarteArten.Properties.Caption = "Anzahlkarte: &Arten pro Rastereinheit"
        Me.optMapType_AnzahlKarteArten.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMapType_AnzahlKarteArten.Properties.RadioGroupIndex = 1
        Me.optMapType_AnzahlKarteArten.Size = New System.Drawing.Size(714, 20)
        Me.optMapType_AnzahlKarteArten.StyleController = Me.lcMapType
        Me.optMapType_AnzahlKarteArten.TabIndex = 1
        '
        'optMapType_AnzahlKarteBeobachtungen
        '
        Me.optMapType_AnzahlKarteBeobachtungen.AccessibleDescription = "Erzeugt eine Karte mit der Anzahl der Beobachtungen je Rastereinheit."
        Me.optMapType_AnzahlKarteBeobachtungen.AccessibleName = "Anzahlkarte: Beobachtungen pro Rastereinheit"
        Me.optMapType_AnzahlKarteBeobachtungen.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMapType_AnzahlKarteBeobachtungen.Location = New System.Drawing.Point(26, 88)
        Me.optMapType_AnzahlKarteBeobachtungen.Name = "optMapType_AnzahlKarteBeobachtungen"
        Me.optMapType_AnzahlKarteBeobachtungen.Properties.Caption = "Anzahlkarte: &Beobachtungen pro Rastereinheit"
        Me.optMapType_AnzahlKarteBeobachtungen.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMapType_AnzahlKarteBeobachtungen.Properties.RadioGroupIndex = 1
        Me.optMapType_AnzahlKarteBeobachtungen.Size = New System.Drawing.Size(714, 20)
        Me.optMapType_AnzahlKarteBeobachtungen.StyleController = Me.lcMapType
        Me.optMapType_AnzahlKarteBeobachtungen.TabIndex = 2
        '
        'optMapType_ZeitraumkarteDiagramme
        '
        Me.optMapType_ZeitraumkarteDiagramme.AccessibleDescription = "Erzeugt eine Zeitraumkarte, in der die Zeiträume als Diagramm dargestellt werden."
        Me.optMapType_ZeitraumkarteDiagramme.AccessibleName = "Zeitraumkarte: Diagrammdarstellung"
        Me.optMapType_ZeitraumkarteDiagramme.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMapType_ZeitraumkarteDiagramme.Location = New System.Drawing.Point(26, 113)
        Me.optMapType_ZeitraumkarteDiagramme.Name = "optMapType_ZeitraumkarteDiagramme"
        Me.optMapType_ZeitraumkarteDiagramme.Properties.Caption = "Zeitraumkarte: &Diagrammdarstellung"
        Me.optMapType_ZeitraumkarteDiagramme.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMapType_ZeitraumkarteDiagramme.Properties.RadioGroupIndex = 1
        Me.optMapType_ZeitraumkarteDiagramme.Size = New System.Drawing.Size(714, 20)
        Me.optMapType_ZeitraumkarteDiagramme.StyleController = Me.lcMapType
        Me.optMapType_ZeitraumkarteDiagramme.TabIndex = 3
        '
        'optMapType_ZeitraumkarteIcons
        '
        Me.optMapType_ZeitraumkarteIcons.AccessibleDescription = "Erzeugt eine Zeitraumkarte, in der die Zeiträume als Symbol dargestellt werden."
        Me.optMapType_ZeitraumkarteIcons.AccessibleName = "Zeitraumkarte: Icondarstellung"
        Me.optMapType_ZeitraumkarteIcons.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMapType_ZeitraumkarteIcons.Location = New System.Drawing.Point(26, 138)
        Me.optMapType_ZeitraumkarteIcons.Name = "optMapType_ZeitraumkarteIcons"
        Me.optMapType_ZeitraumkarteIcons.Properties.Caption = "Zeitraumkarte: &Icondarstellung"
        Me.optMapType_ZeitraumkarteIcons.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMapType_ZeitraumkarteIcons.Properties.RadioGroupIndex = 1
        Me.optMapType_ZeitraumkarteIcons.Size = New System.Drawing.Size(714, 20)
        Me.optMapType_ZeitraumkarteIcons.StyleController = Me.lcMapType
        Me.optMapType_ZeitraumkarteIcons.TabIndex = 4
        '
        'optMapType_Nachweissicherheit
        '
        Me.optMapType_Nachweissicherheit.AccessibleDescription = "Erzeugt eine Karte, die die Nachweissicherheit der Beobachtungen darstellt."
        Me.optMapType_Nachweissicherheit.AccessibleName = "Nachweissicherheit"
        Me.optMapType_Nachweissicherheit.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optMapType_Nachweissicherheit.Location = New System.Drawing.Point(26, 163)
        Me.optMapType_Nachweissicherheit.Name = "optMapType_Nachweissicherheit"
        Me.optMapType_Nachweissicherheit.Properties.Caption = "&Nachweissicherheit"
        Me.optMapType_Nachweissicherheit.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.optMapType_Nachweissicherheit.Properties.RadioGroupIndex = 1
        Me.optMapType_Nachweissicherheit.Size = New System.Drawing.Size(714, 20)
        Me.optMapType_Nachweissicherheit.StyleController = Me.lcMapType
        Me.optMapType_Nachweissicherheit.TabIndex = 5
        '
        'rootMapType
        '
        Me.rootMapType.GroupBordersVisible = False
        Me.rootMapType.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMapType})
        Me.rootMapType.Name = "rootMapType"
        Me.rootMapType.Size = New System.Drawing.Size(766, 433)
        Me.rootMapType.TextVisible = False
        '
        'grpMapType
        '
        Me.grpMapType.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFundpunktkarte, Me.itemAnzahlArten, Me.itemAnzahlBeobachtungen, Me.itemZeitraumDiagramme, Me.itemZeitraumIcons, Me.itemNachweissicherheit, Me.leerMapType})
        Me.grpMapType.Location = New System.Drawing.Point(0, 0)
        Me.grpMapType.Name = "grpMapType"
        Me.grpMapType.Size = New System.Drawing.Size(746, 413)
        Me.grpMapType.Text = "Kartentyp festlegen"
        '
        'itemFundpunktkarte
        '
        Me.itemFundpunktkarte.Control = Me.optMapType_Fundpunktkarte
        Me.itemFundpunktkarte.Location = New System.Drawing.Point(0, 0)
        Me.itemFundpunktkarte.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFundpunktkarte.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFundpunktkarte.Name = "itemFundpunktkarte"
        Me.itemFundpunktkarte.Size = New System.Drawing.Size(722, 25)
        Me.itemFundpunktkarte.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemFundpunktkarte.TextVisible = False
        '
        'itemAnzahlArten
        '
        Me.itemAnzahlArten.Control = Me.optMapType_AnzahlKarteArten
        Me.itemAnzahlArten.Location = New System.Drawing.Point(0, 25)
        Me.itemAnzahlArten.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAnzahlArten.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAnzahlArten.Name = "itemAnzahlArten"
        Me.itemAnzahlArten.Size = New System.Drawing.Size(722, 25)
        Me.itemAnzahlArten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAnzahlArten.TextVisible = False
        '
        'itemAnzahlBeobachtungen
        '
        Me.itemAnzahlBeobachtungen.Control = Me.optMapType_AnzahlKarteBeobachtungen
        Me.itemAnzahlBeobachtungen.Location = New System.Drawing.Point(0, 50)
        Me.itemAnzahlBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAnzahlBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAnzahlBeobachtungen.Name = "itemAnzahlBeobachtungen"
        Me.itemAnzahlBeobachtungen.Size = New System.Drawing.Size(722, 25)
        Me.itemAnzahlBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAnzahlBeobachtungen.TextVisible = False
        '
        'itemZeitraumDiagramme
        '
        Me.itemZeitraumDiagramme.Control = Me.optMapType_ZeitraumkarteDiagramme
        Me.itemZeitraumDiagramme.Location = New System.Drawing.Point(0, 75)
        Me.itemZeitraumDiagramme.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumDiagramme.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumDiagramme.Name = "itemZeitraumDiagramme"
        Me.itemZeitraumDiagramme.Size = New System.Drawing.Size(722, 25)
        Me.itemZeitraumDiagramme.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumDiagramme.TextVisible = False
        '
        'itemZeitraumIcons
        '
        Me.itemZeitraumIcons.Control = Me.optMapType_ZeitraumkarteIcons
        Me.itemZeitraumIcons.Location = New System.Drawing.Point(0, 100)
        Me.itemZeitraumIcons.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumIcons.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumIcons.Name = "itemZeitraumIcons"
        Me.itemZeitraumIcons.Size = New System.Drawing.Size(722, 25)
        Me.itemZeitraumIcons.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumIcons.TextVisible = False
        '
        'itemNachweissicherheit
        '
        Me.itemNachweissicherheit.Control = Me.optMapType_Nachweissicherheit
        Me.itemNachweissicherheit.Location = New System.Drawing.Point(0, 125)
        Me.itemNachweissicherheit.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemNachweissicherheit.MinSize = New System.Drawing.Size(54, 25)
        Me.itemNachweissicherheit.Name = "itemNachweissicherheit"
        Me.itemNachweissicherheit.Size = New System.Drawing.Size(722, 25)
        Me.itemNachweissicherheit.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemNachweissicherheit.TextVisible = False
        '
        'leerMapType
        '
        Me.leerMapType.AllowHotTrack = False
        Me.leerMapType.Location = New System.Drawing.Point(0, 150)
        Me.leerMapType.Name = "leerMapType"
        Me.leerMapType.Size = New System.Drawing.Size(722, 213)
        '
        'PageTemplates
        '
        Me.PageTemplates.Controls.Add(Me.lcTemplates)
        Me.PageTemplates.DescriptionText = "Wählen Sie eine Exportvorlage aus."
        Me.PageTemplates.Name = "PageTemplates"
        Me.PageTemplates.Size = New System.Drawing.Size(766, 433)
        Me.PageTemplates.Text = "Kartenexport"
        '
        'lcTemplates
        '
        Me.lcTemplates.Controls.Add(Me.lstTemplates)
        Me.lcTemplates.Controls.Add(Me.picTemplate)
        Me.lcTemplates.Controls.Add(Me.txtTemplate)
        Me.lcTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcTemplates.Location = New System.Drawing.Point(0, 0)
        Me.lcTemplates.Name = "lcTemplates"
        Me.lcTemplates.Root = Me.rootTemplates
        Me.lcTemplates.Size = New System.Drawing.Size(766, 433)
        Me.lcTemplates.TabIndex = 0
        Me.lcTemplates.Text = "lcTemplates"
        '
        'lstTemplates
        '
        Me.lstTemplates.AccessibleDescription = "Kartenvorlagen, die zum gewählten Kartentyp vorhanden sind."
        Me.lstTemplates.AccessibleName = "Kartenvorlagen"
        Me.lstTemplates.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstTemplates.Location = New System.Drawing.Point(26, 38)
        Me.lstTemplates.Name = "lstTemplates"
        Me.lstTemplates.Size = New System.Drawing.Size(428, 371)
        Me.lstTemplates.TabIndex = 0
        '
        'picTemplate
        '
        Me.picTemplate.AccessibleDescription = "Vorschaubild der gewählten Kartenvorlage."
        Me.picTemplate.AccessibleName = "Vorschau"
        Me.picTemplate.AccessibleRole = System.Windows.Forms.AccessibleRole.Graphic
        Me.picTemplate.Location = New System.Drawing.Point(462, 38)
        Me.picTemplate.Name = "picTemplate"
        Me.picTemplate.Properties.ShowMenu = False
        Me.picTemplate.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.picTemplate.Size = New System.Drawing.Size(278, 250)
        Me.picTemplate.TabIndex = 1
        '
        'txtTemplate
        '
        Me.txtTemplate.AccessibleDescription = "Beschreibung der gewählten Kartenvorlage."
        Me.txtTemplate.AccessibleName = "Beschreibung"
        Me.txtTemplate.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtTemplate.Location = New System.Drawing.Point(462, 292)
        Me.txtTemplate.Name = "txtTemplate"
        Me.txtTemplate.Properties.ReadOnly = True
        Me.txtTemplate.Size = New System.Drawing.Size(278, 117)
        Me.txtTemplate.StyleController = Me.lcTemplates
        Me.txtTemplate.TabIndex = 2
        '
        'rootTemplates
        '
        Me.rootTemplates.GroupBordersVisible = False
        Me.rootTemplates.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpTemplates})
        Me.rootTemplates.Name = "rootTemplates"
        Me.rootTemplates.Size = New System.Drawing.Size(766, 433)
        Me.rootTemplates.TextVisible = False
        '
        'grpTemplates
        '
        Me.grpTemplates.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTemplates, Me.grpVorschau})
        Me.grpTemplates.Location = New System.Drawing.Point(0, 0)
        Me.grpTemplates.Name = "grpTemplates"
        Me.grpTemplates.Size = New System.Drawing.Size(746, 413)
        Me.grpTemplates.Text = "Vorhandene Kartenvorlagen"
        '
        'itemTemplates
        '
        Me.itemTemplates.Control = Me.lstTemplates
        Me.itemTemplates.Location = New System.Drawing.Point(0, 0)
        Me.itemTemplates.Name = "itemTemplates"
        Me.itemTemplates.Size = New System.Drawing.Size(432, 375)
        Me.itemTemplates.TextVisible = False
        '
        'grpVorschau
        '
        Me.grpVorschau.GroupBordersVisible = False
        Me.grpVorschau.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemVorschaubild, Me.itemBeschreibung})
        Me.grpVorschau.Location = New System.Drawing.Point(432, 0)
        Me.grpVorschau.Name = "grpVorschau"
        Me.grpVorschau.Size = New System.Drawing.Size(290, 375)
        Me.grpVorschau.TextVisible = False
        '
        'itemVorschaubild
        '
        Me.itemVorschaubild.Control = Me.picTemplate
        Me.itemVorschaubild.Location = New System.Drawing.Point(0, 0)
        Me.itemVorschaubild.Name = "itemVorschaubild"
        Me.itemVorschaubild.Size = New System.Drawing.Size(290, 254)
        Me.itemVorschaubild.TextVisible = False
        '
        'itemBeschreibung
        '
        Me.itemBeschreibung.Control = Me.txtTemplate
        Me.itemBeschreibung.Location = New System.Drawing.Point(0, 254)
        Me.itemBeschreibung.Name = "itemBeschreibung"
        Me.itemBeschreibung.Size = New System.Drawing.Size(290, 121)
        Me.itemBeschreibung.TextVisible = False
        '
        'PageExport
        '
        Me.PageExport.Controls.Add(Me.lcExport)
        Me.PageExport.DescriptionText = "Legen Sie bei Bedarf abweichende Exporteigenschaften fest."
        Me.PageExport.Name = "PageExport"
        Me.PageExport.Size = New System.Drawing.Size(766, 433)
        Me.PageExport.Text = "Kartenexport"
        '
        'lcExport
        '
        Me.lcExport.Controls.Add(Me.PropertyGrid_Export)
        Me.lcExport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcExport.Location = New System.Drawing.Point(0, 0)
        Me.lcExport.Name = "lcExport"
        Me.lcExport.Root = Me.rootExport
        Me.lcExport.Size = New System.Drawing.Size(766, 433)
        Me.lcExport.TabIndex = 0
        Me.lcExport.Text = "lcExport"
        '
        'PropertyGrid_Export
        '
        Me.PropertyGrid_Export.AccessibleDescription = "Eigenschaften der zu erzeugenden Karte."
        Me.PropertyGrid_Export.AccessibleName = "Exporteigenschaften"
        Me.PropertyGrid_Export.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PropertyGrid_Export.Location = New System.Drawing.Point(26, 68)
        Me.PropertyGrid_Export.Name = "PropertyGrid_Export"
        Me.PropertyGrid_Export.Size = New System.Drawing.Size(714, 341)
        Me.PropertyGrid_Export.TabIndex = 2
        '
        'rootExport
        '
        Me.rootExport.GroupBordersVisible = False
        Me.rootExport.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpExport})
        Me.rootExport.Name = "rootExport"
        Me.rootExport.Size = New System.Drawing.Size(766, 433)
        Me.rootExport.TextVisible = False
        '
        'grpExport
        '
        Me.grpExport.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPropertyExport})
        Me.grpExport.Location = New System.Drawing.Point(0, 0)
        Me.grpExport.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpExport.Name = "grpExport"
        Me.grpExport.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpExport.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpExport.Size = New System.Drawing.Size(746, 413)
        Me.grpExport.Text = "Exporteigenschaften bearbeiten"
        '
        'itemPropertyExport
        '
        Me.itemPropertyExport.Control = Me.PropertyGrid_Export
        Me.itemPropertyExport.Location = New System.Drawing.Point(0, 0)
        Me.itemPropertyExport.Name = "itemPropertyExport"
        Me.itemPropertyExport.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemPropertyExport.Size = New System.Drawing.Size(722, 345)
        Me.itemPropertyExport.TextVisible = False
        '
        'PageLayer
        '
        Me.PageLayer.Controls.Add(Me.lcLayer)
        Me.PageLayer.DescriptionText = "Legen Sie bei Bedarf abweichende Layereigenschaften fest."
        Me.PageLayer.Name = "PageLayer"
        Me.PageLayer.Size = New System.Drawing.Size(766, 433)
        Me.PageLayer.Text = "Kartenexport"
        '
        'lcLayer
        '
        Me.lcLayer.Controls.Add(Me.lstLayer)
        Me.lcLayer.Controls.Add(Me.PropertyGrid_Layer)
        Me.lcLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcLayer.Location = New System.Drawing.Point(0, 0)
        Me.lcLayer.Name = "lcLayer"
        Me.lcLayer.Root = Me.rootLayer
        Me.lcLayer.Size = New System.Drawing.Size(766, 433)
        Me.lcLayer.TabIndex = 0
        Me.lcLayer.Text = "lcLayer"
        '
        'lstLayer
        '
        Me.lstLayer.AccessibleDescription = "Layer der gewählten Kartenvorlage. Das Symbol zeigt, ob der Layer sichtbar ist."
        Me.lstLayer.AccessibleName = "Layer"
        Me.lstLayer.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstLayer.Location = New System.Drawing.Point(26, 68)
        Me.lstLayer.Name = "lstLayer"
        Me.lstLayer.Size = New System.Drawing.Size(353, 341)
        Me.lstLayer.TabIndex = 2
        '
        'PropertyGrid_Layer
        '
        Me.PropertyGrid_Layer.AccessibleDescription = "Eigenschaften des ausgewählten Layers."
        Me.PropertyGrid_Layer.AccessibleName = "Layereigenschaften"
        Me.PropertyGrid_Layer.Location = New System.Drawing.Point(387, 68)
        Me.PropertyGrid_Layer.Name = "PropertyGrid_Layer"
        Me.PropertyGrid_Layer.Size = New System.Drawing.Size(353, 341)
        Me.PropertyGrid_Layer.TabIndex = 3
        '
        'rootLayer
        '
        Me.rootLayer.GroupBordersVisible = False
        Me.rootLayer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLayer})
        Me.rootLayer.Name = "rootLayer"
        Me.rootLayer.Size = New System.Drawing.Size(766, 433)
        Me.rootLayer.TextVisible = False
        '
        'grpLayer
        '
        Me.grpLayer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLstLayer, Me.itemPropertyLayer})
        Me.grpLayer.Location = New System.Drawing.Point(0, 0)
        Me.grpLayer.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpLayer.Name = "grpLayer"
        Me.grpLayer.Size = New System.Drawing.Size(746, 413)
        Me.grpLayer.Text = "Layereigenschaften bearbeiten"
        '
        'itemLstLayer
        '
        Me.itemLstLayer.Control = Me.lstLayer
        Me.itemLstLayer.Location = New System.Drawing.Point(0, 0)
        Me.itemLstLayer.Name = "itemLstLayer"
        Me.itemLstLayer.Size = New System.Drawing.Size(357, 345)
        Me.itemLstLayer.TextVisible = False
        '
        'itemPropertyLayer
        '
        Me.itemPropertyLayer.Control = Me.PropertyGrid_Layer
        Me.itemPropertyLayer.Location = New System.Drawing.Point(357, 0)
        Me.itemPropertyLayer.Name = "itemPropertyLayer"
        Me.itemPropertyLayer.Size = New System.Drawing.Size(365, 345)
        Me.itemPropertyLayer.TextVisible = False
        '
        'PageSaveTemplate
        '
        Me.PageSaveTemplate.AllowNext = False
        Me.PageSaveTemplate.Controls.Add(Me.lcSaveTemplate)
        Me.PageSaveTemplate.DescriptionText = "Speichern Sie Ihre Einstellungen für eine spätere Verwendung."
        Me.PageSaveTemplate.Name = "PageSaveTemplate"
        Me.PageSaveTemplate.Size = New System.Drawing.Size(766, 433)
        Me.PageSaveTemplate.Text = "Kartenexport"
        '
        'lcSaveTemplate
        '
        Me.lcSaveTemplate.Controls.Add(Me.cmdSaveTemplate)
        Me.lcSaveTemplate.Controls.Add(Me.cmdSaveNewTemplate)
        Me.lcSaveTemplate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcSaveTemplate.Location = New System.Drawing.Point(0, 0)
        Me.lcSaveTemplate.Name = "lcSaveTemplate"
        Me.lcSaveTemplate.Root = Me.rootSaveTemplate
        Me.lcSaveTemplate.Size = New System.Drawing.Size(766, 433)
        Me.lcSaveTemplate.TabIndex = 0
        Me.lcSaveTemplate.Text = "lcSaveTemplate"
        '
        'cmdSaveTemplate
        '
        Me.cmdSaveTemplate.AccessibleDescription = "Speichert die Änderungen in der gewählten Kartenvorlage."
        Me.cmdSaveTemplate.AccessibleName = "Kartenvorlage speichern"
        Me.cmdSaveTemplate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdSaveTemplate.Location = New System.Drawing.Point(26, 38)
        Me.cmdSaveTemplate.Name = "cmdSaveTemplate"
        Me.cmdSaveTemplate.Size = New System.Drawing.Size(223, 26)
        Me.cmdSaveTemplate.TabIndex = 0
        Me.cmdSaveTemplate.Text = "Kartenvorlage &speichern"
        '
        'cmdSaveNewTemplate
        '
        Me.cmdSaveNewTemplate.AccessibleDescription = "Speichert die Einstellungen als neue Kartenvorlage unter einem eigenen Namen."
        Me.cmdSaveNewTemplate.AccessibleName = "Kartenvorlage speichern unter"
        Me.cmdSaveNewTemplate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdSaveNewTemplate.Location = New System.Drawing.Point(26, 68)
        Me.cmdSaveNewTemplate.Name = "cmdSaveNewTemplate"
        Me.cmdSaveNewTemplate.Size = New System.Drawing.Size(223, 26)
        Me.cmdSaveNewTemplate.TabIndex = 1
        Me.cmdSaveNewTemplate.Text = "Kartenvorlage speichern &unter"
        '
        'rootSaveTemplate
        '
        Me.rootSaveTemplate.GroupBordersVisible = False
        Me.rootSaveTemplate.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpSaveTemplate})
        Me.rootSaveTemplate.Name = "rootSaveTemplate"
        Me.rootSaveTemplate.Size = New System.Drawing.Size(766, 433)
        Me.rootSaveTemplate.TextVisible = False
        '
        'grpSaveTemplate
        '
        Me.grpSaveTemplate.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSaveTemplate, Me.leerSaveTemplate, Me.itemSaveNewTemplate, Me.leerSaveNewTemplate, Me.leerSaveTemplateUnten})
        Me.grpSaveTemplate.Location = New System.Drawing.Point(0, 0)
        Me.grpSaveTemplate.Name = "grpSaveTemplate"
        Me.grpSaveTemplate.Size = New System.Drawing.Size(746, 413)
        Me.grpSaveTemplate.Text = "Exporteigenschaften speichern"
        '
        'itemSaveTemplate
        '
        Me.itemSaveTemplate.Control = Me.cmdSaveTemplate
        Me.itemSaveTemplate.Location = New System.Drawing.Point(0, 0)
        Me.itemSaveTemplate.MaxSize = New System.Drawing.Size(227, 30)
        Me.itemSaveTemplate.MinSize = New System.Drawing.Size(227, 30)
        Me.itemSaveTemplate.Name = "itemSaveTemplate"
        Me.itemSaveTemplate.Size = New System.Drawing.Size(227, 30)
        Me.itemSaveTemplate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSaveTemplate.TextVisible = False
        '
        'leerSaveTemplate
        '
        Me.leerSaveTemplate.AllowHotTrack = False
        Me.leerSaveTemplate.Location = New System.Drawing.Point(227, 0)
        Me.leerSaveTemplate.MaxSize = New System.Drawing.Size(0, 30)
        Me.leerSaveTemplate.MinSize = New System.Drawing.Size(10, 30)
        Me.leerSaveTemplate.Name = "leerSaveTemplate"
        Me.leerSaveTemplate.Size = New System.Drawing.Size(495, 30)
        Me.leerSaveTemplate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        'itemSaveNewTemplate
        '
        Me.itemSaveNewTemplate.Control = Me.cmdSaveNewTemplate
        Me.itemSaveNewTemplate.Location = New System.Drawing.Point(0, 30)
        Me.itemSaveNewTemplate.MaxSize = New System.Drawing.Size(227, 30)
        Me.itemSaveNewTemplate.MinSize = New System.Drawing.Size(227, 30)
        Me.itemSaveNewTemplate.Name = "itemSaveNewTemplate"
        Me.itemSaveNewTemplate.Size = New System.Drawing.Size(227, 30)
        Me.itemSaveNewTemplate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSaveNewTemplate.TextVisible = False
        '
        'leerSaveNewTemplate
        '
        Me.leerSaveNewTemplate.AllowHotTrack = False
        Me.leerSaveNewTemplate.Location = New System.Drawing.Point(227, 30)
        Me.leerSaveNewTemplate.MaxSize = New System.Drawing.Size(0, 30)
        Me.leerSaveNewTemplate.MinSize = New System.Drawing.Size(10, 30)
        Me.leerSaveNewTemplate.Name = "leerSaveNewTemplate"
        Me.leerSaveNewTemplate.Size = New System.Drawing.Size(495, 30)
        Me.leerSaveNewTemplate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        'leerSaveTemplateUnten
        '
        Me.leerSaveTemplateUnten.AllowHotTrack = False
        Me.leerSaveTemplateUnten.Location = New System.Drawing.Point(0, 60)
        Me.leerSaveTemplateUnten.Name = "leerSaveTemplateUnten"
        Me.leerSaveTemplateUnten.Size = New System.Drawing.Size(722, 315)
        '
        'frmAssiExportMap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 600)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportMap"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Kartenexport"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.PageMapType.ResumeLayout(False)
        CType(Me.lcMapType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMapType.ResumeLayout(False)
        CType(Me.optMapType_Fundpunktkarte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMapType_AnzahlKarteArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMapType_AnzahlKarteBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMapType_ZeitraumkarteDiagramme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMapType_ZeitraumkarteIcons.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMapType_Nachweissicherheit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMapType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMapType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFundpunktkarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzahlBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumDiagramme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumIcons, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemNachweissicherheit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerMapType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageTemplates.ResumeLayout(False)
        CType(Me.lcTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcTemplates.ResumeLayout(False)
        CType(Me.picTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpVorschau, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemVorschaubild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeschreibung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageExport.ResumeLayout(False)
        CType(Me.lcExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcExport.ResumeLayout(False)
        CType(Me.PropertyGrid_Export, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPropertyExport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageLayer.ResumeLayout(False)
        CType(Me.lcLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcLayer.ResumeLayout(False)
        CType(Me.PropertyGrid_Layer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLstLayer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPropertyLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PageSaveTemplate.ResumeLayout(False)
        CType(Me.lcSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcSaveTemplate.ResumeLayout(False)
        CType(Me.rootSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerSaveTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSaveNewTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerSaveNewTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerSaveTemplateUnten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents PageMapType As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMapType As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optMapType_Fundpunktkarte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optMapType_AnzahlKarteArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optMapType_AnzahlKarteBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optMapType_ZeitraumkarteDiagramme As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optMapType_ZeitraumkarteIcons As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optMapType_Nachweissicherheit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootMapType As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMapType As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFundpunktkarte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahlArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAnzahlBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZeitraumDiagramme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZeitraumIcons As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNachweissicherheit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerMapType As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents PageTemplates As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcTemplates As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstTemplates As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents picTemplate As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtTemplate As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents rootTemplates As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpTemplates As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTemplates As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpVorschau As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemVorschaubild As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeschreibung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PageExport As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcExport As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents PropertyGrid_Export As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents rootExport As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpExport As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPropertyExport As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PageLayer As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcLayer As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstLayer As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents PropertyGrid_Layer As NORNERIO.Standard.Controls.DevEx.PropertyGrid
    Friend WithEvents rootLayer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpLayer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLstLayer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPropertyLayer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PageSaveTemplate As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcSaveTemplate As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cmdSaveTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdSaveNewTemplate As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents rootSaveTemplate As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpSaveTemplate As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSaveTemplate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerSaveTemplate As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemSaveNewTemplate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerSaveNewTemplate As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents leerSaveTemplateUnten As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
