Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiImportShape
    Inherits Standard.Controls.DevEx.frmBase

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
    'Das Bearbeiten ist mit dem Code-Editor nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        WizardControl = New Standard.Controls.DevEx.WizardEx()
        Page_ShapeFile = New DevExpress.XtraWizard.WizardPage()
        lcShapeFile = New DevExpress.XtraLayout.LayoutControl()
        txtShapeFile = New Standard.Controls.DevEx.EingabeFileDialog()
        cboDataTable = New Standard.Controls.DevEx.Eingabe()
        rootShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        grpShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemDataTable = New DevExpress.XtraLayout.LayoutControlItem()
        leerShapeFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Referenzsystem = New DevExpress.XtraWizard.WizardPage()
        lcReferenzsystem = New DevExpress.XtraLayout.LayoutControl()
        cboEPSG = New Standard.GIS.Controls.DevEx.Combo_EPSG()
        rootReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        grpReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        leerReferenzsystem = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Elementauswahl = New DevExpress.XtraWizard.WizardPage()
        lcElementauswahl = New DevExpress.XtraLayout.LayoutControl()
        cboShapeField_Bezeichnung = New Standard.Controls.DevEx.Eingabe()
        cboShapeField_Bemerkung = New Standard.Controls.DevEx.Eingabe()
        cboShapeField_Nummer = New Standard.Controls.DevEx.Eingabe()
        cboShapeField_Synonyme = New Standard.Controls.DevEx.Eingabe()
        cboShapeField_GUID_Ort = New Standard.Controls.DevEx.Eingabe()
        cboShapeField_IDOrtFFHBFN = New Standard.Controls.DevEx.Eingabe()
        rootElementauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        grpElementauswahl = New DevExpress.XtraLayout.LayoutControlGroup()
        itemBezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        itemBemerkung = New DevExpress.XtraLayout.LayoutControlItem()
        itemNummer = New DevExpress.XtraLayout.LayoutControlItem()
        itemSynonyme = New DevExpress.XtraLayout.LayoutControlItem()
        itemGUID_Ort = New DevExpress.XtraLayout.LayoutControlItem()
        itemIDOrtFFHBFN = New DevExpress.XtraLayout.LayoutControlItem()
        leerElementauswahl = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Properties = New DevExpress.XtraWizard.WizardPage()
        lcProperties = New DevExpress.XtraLayout.LayoutControl()
        chkImportShapeData = New DevExpress.XtraEditors.CheckEdit()
        chkImportAsGroups = New DevExpress.XtraEditors.CheckEdit()
        chkImportAsBeobachtungsort = New DevExpress.XtraEditors.CheckEdit()
        cboOrtstyp = New Standard.Controls.DevEx.Eingabe()
        rootProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        grpProperties = New DevExpress.XtraLayout.LayoutControlGroup()
        itemImportShapeData = New DevExpress.XtraLayout.LayoutControlItem()
        itemImportAsGroups = New DevExpress.XtraLayout.LayoutControlItem()
        itemImportAsBeobachtungsort = New DevExpress.XtraLayout.LayoutControlItem()
        itemOrtstyp = New DevExpress.XtraLayout.LayoutControlItem()
        leerProperties = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Properties_Transponierte_Orte = New DevExpress.XtraWizard.WizardPage()
        lcTransponiert = New DevExpress.XtraLayout.LayoutControl()
        txtModultyp = New Standard.Controls.DevEx.Eingabe()
        txtArt = New Standard.Controls.DevEx.Eingabe()
        txtJahrVon = New Standard.Controls.DevEx.Eingabe()
        txtJahrBis = New Standard.Controls.DevEx.Eingabe()
        rootTransponiert = New DevExpress.XtraLayout.LayoutControlGroup()
        grpTransponiert = New DevExpress.XtraLayout.LayoutControlGroup()
        itemModultyp = New DevExpress.XtraLayout.LayoutControlItem()
        itemArt = New DevExpress.XtraLayout.LayoutControlItem()
        grpZeitraum = New DevExpress.XtraLayout.LayoutControlGroup()
        itemJahrVon = New DevExpress.XtraLayout.LayoutControlItem()
        itemJahrBis = New DevExpress.XtraLayout.LayoutControlItem()
        leerTransponiert = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_ShapeFile.SuspendLayout()
        CType(lcShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        lcShapeFile.SuspendLayout()
        CType(txtShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboDataTable, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDataTable, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        Page_Referenzsystem.SuspendLayout()
        CType(lcReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        lcReferenzsystem.SuspendLayout()
        CType(cboEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        Page_Elementauswahl.SuspendLayout()
        CType(lcElementauswahl, ComponentModel.ISupportInitialize).BeginInit()
        lcElementauswahl.SuspendLayout()
        CType(cboShapeField_Bezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboShapeField_Bemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboShapeField_Nummer, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboShapeField_Synonyme, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboShapeField_GUID_Ort, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboShapeField_IDOrtFFHBFN, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootElementauswahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpElementauswahl, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemNummer, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSynonyme, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGUID_Ort, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemIDOrtFFHBFN, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerElementauswahl, ComponentModel.ISupportInitialize).BeginInit()
        Page_Properties.SuspendLayout()
        CType(lcProperties, ComponentModel.ISupportInitialize).BeginInit()
        lcProperties.SuspendLayout()
        CType(chkImportShapeData.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkImportAsGroups.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkImportAsBeobachtungsort.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboOrtstyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpProperties, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImportShapeData, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImportAsGroups, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImportAsBeobachtungsort, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemOrtstyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerProperties, ComponentModel.ISupportInitialize).BeginInit()
        Page_Properties_Transponierte_Orte.SuspendLayout()
        CType(lcTransponiert, ComponentModel.ISupportInitialize).BeginInit()
        lcTransponiert.SuspendLayout()
        CType(txtModultyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtArt, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtJahrVon, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtJahrBis, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootTransponiert, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpTransponiert, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemModultyp, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemArt, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpZeitraum, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahrVon, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemJahrBis, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerTransponiert, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.Controls.Add(Page_ShapeFile)
        WizardControl.Controls.Add(Page_Referenzsystem)
        WizardControl.Controls.Add(Page_Elementauswahl)
        WizardControl.Controls.Add(Page_Properties)
        WizardControl.Controls.Add(Page_Properties_Transponierte_Orte)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_ShapeFile, Page_Referenzsystem, Page_Elementauswahl, Page_Properties, Page_Properties_Transponierte_Orte})
        WizardControl.Size = New Size(700, 520)
        WizardControl.Text = "Shape-Datei importieren"
        ' 
        ' Page_ShapeFile
        ' 
        Page_ShapeFile.Controls.Add(lcShapeFile)
        Page_ShapeFile.DescriptionText = "Wählen Sie eine Shape-Datei als Datenquelle aus."
        Page_ShapeFile.Name = "Page_ShapeFile"
        Page_ShapeFile.Size = New Size(666, 353)
        Page_ShapeFile.Text = "Shape-Datei importieren"
        ' 
        ' lcShapeFile
        ' 
        lcShapeFile.Controls.Add(txtShapeFile)
        lcShapeFile.Controls.Add(cboDataTable)
        lcShapeFile.Dock = DockStyle.Fill
        lcShapeFile.Location = New Point(0, 0)
        lcShapeFile.Name = "lcShapeFile"
        lcShapeFile.Root = rootShapeFile
        lcShapeFile.Size = New Size(666, 353)
        lcShapeFile.TabIndex = 0
        lcShapeFile.Text = "lcShapeFile"
        ' 
        ' txtShapeFile
        ' 
        txtShapeFile.AccessibleDescription = "Die Datei, aus der die Orte gelesen werden."
        txtShapeFile.AccessibleName = "Importdatei"
        txtShapeFile.Location = New Point(96, 44)
        txtShapeFile.Name = "txtShapeFile"
        txtShapeFile.Size = New Size(550, 20)
        txtShapeFile.TabIndex = 0
        ' 
        ' cboDataTable
        ' 
        cboDataTable.AccessibleDescription = "Der Layer des Geo-Packages, aus dem gelesen wird."
        cboDataTable.AccessibleName = "Layer"
        cboDataTable.AccessibleRole = AccessibleRole.ComboBox
        cboDataTable.IsButtonVisible = False
        cboDataTable.Location = New Point(96, 69)
        cboDataTable.Name = "cboDataTable"
        cboDataTable.Size = New Size(550, 20)
        cboDataTable.TabIndex = 1
        cboDataTable.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' rootShapeFile
        ' 
        rootShapeFile.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        rootShapeFile.GroupBordersVisible = False
        rootShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpShapeFile})
        rootShapeFile.Name = "rootShapeFile"
        rootShapeFile.Size = New Size(666, 353)
        rootShapeFile.TextVisible = False
        ' 
        ' grpShapeFile
        ' 
        grpShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemShapeFile, itemDataTable, leerShapeFile})
        grpShapeFile.Location = New Point(0, 0)
        grpShapeFile.Name = "grpShapeFile"
        grpShapeFile.Size = New Size(646, 333)
        grpShapeFile.Text = "Shape-Datei auswählen"
        ' 
        ' itemShapeFile
        ' 
        itemShapeFile.Control = txtShapeFile
        itemShapeFile.Location = New Point(0, 0)
        itemShapeFile.Name = "itemShapeFile"
        itemShapeFile.Size = New Size(622, 25)
        itemShapeFile.Text = "&Importdatei"
        ' 
        ' itemDataTable
        ' 
        itemDataTable.Control = cboDataTable
        itemDataTable.Location = New Point(0, 25)
        itemDataTable.Name = "itemDataTable"
        itemDataTable.Size = New Size(622, 25)
        itemDataTable.Text = "&Layer"
        itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' leerShapeFile
        ' 
        leerShapeFile.AllowHotTrack = False
        leerShapeFile.Location = New Point(0, 50)
        leerShapeFile.Name = "leerShapeFile"
        leerShapeFile.Size = New Size(622, 251)
        ' 
        ' Page_Referenzsystem
        ' 
        Page_Referenzsystem.Controls.Add(lcReferenzsystem)
        Page_Referenzsystem.DescriptionText = "Wählen Sie das Referenzsystem der Importdatei aus."
        Page_Referenzsystem.Name = "Page_Referenzsystem"
        Page_Referenzsystem.Size = New Size(666, 353)
        Page_Referenzsystem.Text = "Referenzsystem"
        ' 
        ' lcReferenzsystem
        ' 
        lcReferenzsystem.Controls.Add(cboEPSG)
        lcReferenzsystem.Dock = DockStyle.Fill
        lcReferenzsystem.Location = New Point(0, 0)
        lcReferenzsystem.Name = "lcReferenzsystem"
        lcReferenzsystem.Root = rootReferenzsystem
        lcReferenzsystem.Size = New Size(666, 353)
        lcReferenzsystem.TabIndex = 0
        lcReferenzsystem.Text = "lcReferenzsystem"
        ' 
        ' cboEPSG
        ' 
        cboEPSG.AccessibleDescription = "Das Referenzsystem, in dem die Koordinaten der Datei vorliegen."
        cboEPSG.AccessibleName = "Referenzsystem"
        cboEPSG.AccessibleRole = AccessibleRole.ComboBox
        cboEPSG.Location = New Point(114, 44)
        cboEPSG.Name = "cboEPSG"
        cboEPSG.Size = New Size(532, 21)
        cboEPSG.TabIndex = 0
        ' 
        ' rootReferenzsystem
        ' 
        rootReferenzsystem.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        rootReferenzsystem.GroupBordersVisible = False
        rootReferenzsystem.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpReferenzsystem})
        rootReferenzsystem.Name = "rootReferenzsystem"
        rootReferenzsystem.Size = New Size(666, 353)
        rootReferenzsystem.TextVisible = False
        ' 
        ' grpReferenzsystem
        ' 
        grpReferenzsystem.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemEPSG, leerReferenzsystem})
        grpReferenzsystem.Location = New Point(0, 0)
        grpReferenzsystem.Name = "grpReferenzsystem"
        grpReferenzsystem.Size = New Size(646, 333)
        grpReferenzsystem.Text = "Referenzsystem auswählen"
        ' 
        ' itemEPSG
        ' 
        itemEPSG.Control = cboEPSG
        itemEPSG.Location = New Point(0, 0)
        itemEPSG.Name = "itemEPSG"
        itemEPSG.Size = New Size(622, 25)
        itemEPSG.Text = "&Referenzsystem"
        ' 
        ' leerReferenzsystem
        ' 
        leerReferenzsystem.AllowHotTrack = False
        leerReferenzsystem.Location = New Point(0, 25)
        leerReferenzsystem.Name = "leerReferenzsystem"
        leerReferenzsystem.Size = New Size(622, 276)
        ' 
        ' Page_Elementauswahl
        ' 
        Page_Elementauswahl.Controls.Add(lcElementauswahl)
        Page_Elementauswahl.DescriptionText = "Legen Sie fest, welche Datenfelder übernommen werden sollen."
        Page_Elementauswahl.Name = "Page_Elementauswahl"
        Page_Elementauswahl.Size = New Size(666, 353)
        Page_Elementauswahl.Text = "Datenfelder zuordnen"
        ' 
        ' lcElementauswahl
        ' 
        lcElementauswahl.Controls.Add(cboShapeField_Bezeichnung)
        lcElementauswahl.Controls.Add(cboShapeField_Bemerkung)
        lcElementauswahl.Controls.Add(cboShapeField_Nummer)
        lcElementauswahl.Controls.Add(cboShapeField_Synonyme)
        lcElementauswahl.Controls.Add(cboShapeField_GUID_Ort)
        lcElementauswahl.Controls.Add(cboShapeField_IDOrtFFHBFN)
        lcElementauswahl.Dock = DockStyle.Fill
        lcElementauswahl.Location = New Point(0, 0)
        lcElementauswahl.Name = "lcElementauswahl"
        lcElementauswahl.Root = rootElementauswahl
        lcElementauswahl.Size = New Size(666, 353)
        lcElementauswahl.TabIndex = 0
        lcElementauswahl.Text = "lcElementauswahl"
        ' 
        ' cboShapeField_Bezeichnung
        ' 
        cboShapeField_Bezeichnung.AccessibleDescription = "Das Datenfeld, aus dem die Ortsbezeichnung kommt."
        cboShapeField_Bezeichnung.AccessibleName = "Ortsbezeichnung"
        cboShapeField_Bezeichnung.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Bezeichnung.IsButtonVisible = False
        cboShapeField_Bezeichnung.Location = New Point(132, 44)
        cboShapeField_Bezeichnung.Name = "cboShapeField_Bezeichnung"
        cboShapeField_Bezeichnung.Size = New Size(514, 20)
        cboShapeField_Bezeichnung.TabIndex = 0
        cboShapeField_Bezeichnung.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' cboShapeField_Bemerkung
        ' 
        cboShapeField_Bemerkung.AccessibleDescription = "Das Datenfeld, aus dem die Bemerkung kommt."
        cboShapeField_Bemerkung.AccessibleName = "Bemerkung"
        cboShapeField_Bemerkung.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Bemerkung.IsButtonVisible = False
        cboShapeField_Bemerkung.Location = New Point(132, 69)
        cboShapeField_Bemerkung.Name = "cboShapeField_Bemerkung"
        cboShapeField_Bemerkung.Size = New Size(514, 20)
        cboShapeField_Bemerkung.TabIndex = 1
        cboShapeField_Bemerkung.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' cboShapeField_Nummer
        ' 
        cboShapeField_Nummer.AccessibleDescription = "Das Datenfeld, aus dem die Nummer kommt."
        cboShapeField_Nummer.AccessibleName = "Nummer"
        cboShapeField_Nummer.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Nummer.IsButtonVisible = False
        cboShapeField_Nummer.Location = New Point(132, 94)
        cboShapeField_Nummer.Name = "cboShapeField_Nummer"
        cboShapeField_Nummer.Size = New Size(514, 20)
        cboShapeField_Nummer.TabIndex = 2
        cboShapeField_Nummer.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' cboShapeField_Synonyme
        ' 
        cboShapeField_Synonyme.AccessibleDescription = "Das Datenfeld, aus dem die Synonyme kommen."
        cboShapeField_Synonyme.AccessibleName = "Synonyme"
        cboShapeField_Synonyme.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Synonyme.IsButtonVisible = False
        cboShapeField_Synonyme.Location = New Point(132, 119)
        cboShapeField_Synonyme.Name = "cboShapeField_Synonyme"
        cboShapeField_Synonyme.Size = New Size(514, 20)
        cboShapeField_Synonyme.TabIndex = 3
        cboShapeField_Synonyme.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' cboShapeField_GUID_Ort
        ' 
        cboShapeField_GUID_Ort.AccessibleDescription = "Das Datenfeld, aus dem die Ortskennung kommt."
        cboShapeField_GUID_Ort.AccessibleName = "GUID_Ort"
        cboShapeField_GUID_Ort.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_GUID_Ort.IsButtonVisible = False
        cboShapeField_GUID_Ort.Location = New Point(132, 144)
        cboShapeField_GUID_Ort.Name = "cboShapeField_GUID_Ort"
        cboShapeField_GUID_Ort.Size = New Size(514, 20)
        cboShapeField_GUID_Ort.TabIndex = 4
        cboShapeField_GUID_Ort.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' cboShapeField_IDOrtFFHBFN
        ' 
        cboShapeField_IDOrtFFHBFN.AccessibleDescription = "Das Datenfeld, aus dem die Ortskennung des BfN kommt."
        cboShapeField_IDOrtFFHBFN.AccessibleName = "Ortskennung (BfN)"
        cboShapeField_IDOrtFFHBFN.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_IDOrtFFHBFN.IsButtonVisible = False
        cboShapeField_IDOrtFFHBFN.Location = New Point(132, 169)
        cboShapeField_IDOrtFFHBFN.Name = "cboShapeField_IDOrtFFHBFN"
        cboShapeField_IDOrtFFHBFN.Size = New Size(514, 20)
        cboShapeField_IDOrtFFHBFN.TabIndex = 5
        cboShapeField_IDOrtFFHBFN.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' rootElementauswahl
        ' 
        rootElementauswahl.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        rootElementauswahl.GroupBordersVisible = False
        rootElementauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpElementauswahl})
        rootElementauswahl.Name = "rootElementauswahl"
        rootElementauswahl.Size = New Size(666, 353)
        rootElementauswahl.TextVisible = False
        ' 
        ' grpElementauswahl
        ' 
        grpElementauswahl.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemBezeichnung, itemBemerkung, itemNummer, itemSynonyme, itemGUID_Ort, itemIDOrtFFHBFN, leerElementauswahl})
        grpElementauswahl.Location = New Point(0, 0)
        grpElementauswahl.Name = "grpElementauswahl"
        grpElementauswahl.Size = New Size(646, 333)
        grpElementauswahl.Text = "Datenfelder"
        ' 
        ' itemBezeichnung
        ' 
        itemBezeichnung.Control = cboShapeField_Bezeichnung
        itemBezeichnung.Location = New Point(0, 0)
        itemBezeichnung.Name = "itemBezeichnung"
        itemBezeichnung.Size = New Size(622, 25)
        itemBezeichnung.Text = "&Ortsbezeichnung"
        ' 
        ' itemBemerkung
        ' 
        itemBemerkung.Control = cboShapeField_Bemerkung
        itemBemerkung.Location = New Point(0, 25)
        itemBemerkung.Name = "itemBemerkung"
        itemBemerkung.Size = New Size(622, 25)
        itemBemerkung.Text = "Be&merkung"
        ' 
        ' itemNummer
        ' 
        itemNummer.Control = cboShapeField_Nummer
        itemNummer.Location = New Point(0, 50)
        itemNummer.Name = "itemNummer"
        itemNummer.Size = New Size(622, 25)
        itemNummer.Text = "&Nummer"
        ' 
        ' itemSynonyme
        ' 
        itemSynonyme.Control = cboShapeField_Synonyme
        itemSynonyme.Location = New Point(0, 75)
        itemSynonyme.Name = "itemSynonyme"
        itemSynonyme.Size = New Size(622, 25)
        itemSynonyme.Text = "&Synonyme"
        ' 
        ' itemGUID_Ort
        ' 
        itemGUID_Ort.Control = cboShapeField_GUID_Ort
        itemGUID_Ort.Location = New Point(0, 100)
        itemGUID_Ort.Name = "itemGUID_Ort"
        itemGUID_Ort.Size = New Size(622, 25)
        itemGUID_Ort.Text = "&GUID_Ort"
        ' 
        ' itemIDOrtFFHBFN
        ' 
        itemIDOrtFFHBFN.Control = cboShapeField_IDOrtFFHBFN
        itemIDOrtFFHBFN.Location = New Point(0, 125)
        itemIDOrtFFHBFN.Name = "itemIDOrtFFHBFN"
        itemIDOrtFFHBFN.Size = New Size(622, 25)
        itemIDOrtFFHBFN.Text = "Ortskennung (&BfN)"
        ' 
        ' leerElementauswahl
        ' 
        leerElementauswahl.AllowHotTrack = False
        leerElementauswahl.Location = New Point(0, 150)
        leerElementauswahl.Name = "leerElementauswahl"
        leerElementauswahl.Size = New Size(622, 151)
        ' 
        ' Page_Properties
        ' 
        Page_Properties.Controls.Add(lcProperties)
        Page_Properties.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Page_Properties.Name = "Page_Properties"
        Page_Properties.Size = New Size(666, 353)
        Page_Properties.Text = "Importoptionen"
        ' 
        ' lcProperties
        ' 
        lcProperties.Controls.Add(chkImportShapeData)
        lcProperties.Controls.Add(chkImportAsGroups)
        lcProperties.Controls.Add(chkImportAsBeobachtungsort)
        lcProperties.Controls.Add(cboOrtstyp)
        lcProperties.Dock = DockStyle.Fill
        lcProperties.Location = New Point(0, 0)
        lcProperties.Name = "lcProperties"
        lcProperties.Root = rootProperties
        lcProperties.Size = New Size(666, 353)
        lcProperties.TabIndex = 0
        lcProperties.Text = "lcProperties"
        ' 
        ' chkImportShapeData
        ' 
        chkImportShapeData.AccessibleDescription = "Legt fest, ob die Attributdaten der Datei mit übernommen werden."
        chkImportShapeData.AccessibleName = "Attributdaten importieren"
        chkImportShapeData.Location = New Point(24, 44)
        chkImportShapeData.Name = "chkImportShapeData"
        chkImportShapeData.Properties.Caption = "&Attributdaten importieren"
        chkImportShapeData.Size = New Size(622, 20)
        chkImportShapeData.TabIndex = 0
        ' 
        ' chkImportAsGroups
        ' 
        chkImportAsGroups.AccessibleDescription = "Legt fest, ob die Orte als Ordner angelegt werden."
        chkImportAsGroups.AccessibleName = "Als Ordner importieren"
        chkImportAsGroups.Location = New Point(24, 69)
        chkImportAsGroups.Name = "chkImportAsGroups"
        chkImportAsGroups.Properties.Caption = "Als &Ordner importieren"
        chkImportAsGroups.Size = New Size(622, 20)
        chkImportAsGroups.TabIndex = 1
        ' 
        ' chkImportAsBeobachtungsort
        ' 
        chkImportAsBeobachtungsort.AccessibleDescription = "Legt fest, ob die als Ordner angelegten Orte zugleich Beobachtungsorte sind."
        chkImportAsBeobachtungsort.AccessibleName = "Als Beobachtungsort verwenden"
        chkImportAsBeobachtungsort.Location = New Point(24, 94)
        chkImportAsBeobachtungsort.Name = "chkImportAsBeobachtungsort"
        chkImportAsBeobachtungsort.Properties.Caption = "Als &Beobachtungsort verwenden (wenn als Ordner importiert)"
        chkImportAsBeobachtungsort.Size = New Size(622, 20)
        chkImportAsBeobachtungsort.TabIndex = 2
        ' 
        ' cboOrtstyp
        ' 
        cboOrtstyp.AccessibleDescription = "Der Ortstyp, den die angelegten Orte bekommen."
        cboOrtstyp.AccessibleName = "Ortstyp"
        cboOrtstyp.AccessibleRole = AccessibleRole.ComboBox
        cboOrtstyp.IsButtonVisible = False
        cboOrtstyp.Location = New Point(126, 119)
        cboOrtstyp.Name = "cboOrtstyp"
        cboOrtstyp.Size = New Size(520, 20)
        cboOrtstyp.TabIndex = 3
        cboOrtstyp.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' rootProperties
        ' 
        rootProperties.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        rootProperties.GroupBordersVisible = False
        rootProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpProperties})
        rootProperties.Name = "rootProperties"
        rootProperties.Size = New Size(666, 353)
        rootProperties.TextVisible = False
        ' 
        ' grpProperties
        ' 
        grpProperties.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemImportShapeData, itemImportAsGroups, itemImportAsBeobachtungsort, itemOrtstyp, leerProperties})
        grpProperties.Location = New Point(0, 0)
        grpProperties.Name = "grpProperties"
        grpProperties.Size = New Size(646, 333)
        grpProperties.Text = "Weitere Importoptionen"
        ' 
        ' itemImportShapeData
        ' 
        itemImportShapeData.Control = chkImportShapeData
        itemImportShapeData.Location = New Point(0, 0)
        itemImportShapeData.Name = "itemImportShapeData"
        itemImportShapeData.Size = New Size(622, 25)
        itemImportShapeData.TextVisible = False
        ' 
        ' itemImportAsGroups
        ' 
        itemImportAsGroups.Control = chkImportAsGroups
        itemImportAsGroups.Location = New Point(0, 25)
        itemImportAsGroups.Name = "itemImportAsGroups"
        itemImportAsGroups.Size = New Size(622, 25)
        itemImportAsGroups.TextVisible = False
        ' 
        ' itemImportAsBeobachtungsort
        ' 
        itemImportAsBeobachtungsort.Control = chkImportAsBeobachtungsort
        itemImportAsBeobachtungsort.Location = New Point(0, 50)
        itemImportAsBeobachtungsort.Name = "itemImportAsBeobachtungsort"
        itemImportAsBeobachtungsort.Size = New Size(622, 25)
        itemImportAsBeobachtungsort.TextVisible = False
        ' 
        ' itemOrtstyp
        ' 
        itemOrtstyp.Control = cboOrtstyp
        itemOrtstyp.Location = New Point(0, 75)
        itemOrtstyp.Name = "itemOrtstyp"
        itemOrtstyp.Size = New Size(622, 25)
        itemOrtstyp.Text = "Orts&typ festlegen"
        ' 
        ' leerProperties
        ' 
        leerProperties.AllowHotTrack = False
        leerProperties.Location = New Point(0, 100)
        leerProperties.Name = "leerProperties"
        leerProperties.Size = New Size(622, 201)
        ' 
        ' Page_Properties_Transponierte_Orte
        ' 
        Page_Properties_Transponierte_Orte.Controls.Add(lcTransponiert)
        Page_Properties_Transponierte_Orte.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Page_Properties_Transponierte_Orte.Name = "Page_Properties_Transponierte_Orte"
        Page_Properties_Transponierte_Orte.Size = New Size(666, 353)
        Page_Properties_Transponierte_Orte.Text = "Importoptionen"
        ' 
        ' lcTransponiert
        ' 
        lcTransponiert.Controls.Add(txtModultyp)
        lcTransponiert.Controls.Add(txtArt)
        lcTransponiert.Controls.Add(txtJahrVon)
        lcTransponiert.Controls.Add(txtJahrBis)
        lcTransponiert.Dock = DockStyle.Fill
        lcTransponiert.Location = New Point(0, 0)
        lcTransponiert.Name = "lcTransponiert"
        lcTransponiert.Root = rootTransponiert
        lcTransponiert.Size = New Size(666, 353)
        lcTransponiert.TabIndex = 0
        lcTransponiert.Text = "lcTransponiert"
        ' 
        ' txtModultyp
        ' 
        txtModultyp.AccessibleDescription = "Das Modul, in das die Beobachtungen wandern."
        txtModultyp.AccessibleName = "Modultyp"
        txtModultyp.AccessibleRole = AccessibleRole.ComboBox
        txtModultyp.IsButtonVisible = False
        txtModultyp.Location = New Point(210, 44)
        txtModultyp.Name = "txtModultyp"
        txtModultyp.Size = New Size(436, 20)
        txtModultyp.TabIndex = 0
        txtModultyp.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' txtArt
        ' 
        txtArt.AccessibleDescription = "Die Art, der die Beobachtungen zugeordnet werden."
        txtArt.AccessibleName = "Art"
        txtArt.AccessibleRole = AccessibleRole.ComboBox
        txtArt.IsButtonVisible = False
        txtArt.Location = New Point(210, 69)
        txtArt.Name = "txtArt"
        txtArt.Size = New Size(436, 20)
        txtArt.TabIndex = 1
        txtArt.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' txtJahrVon
        ' 
        txtJahrVon.AccessibleDescription = "Das erste Jahr, das übernommen wird."
        txtJahrVon.AccessibleName = "Startjahr"
        txtJahrVon.AccessibleRole = AccessibleRole.ComboBox
        txtJahrVon.IsButtonVisible = False
        txtJahrVon.Location = New Point(210, 94)
        txtJahrVon.Name = "txtJahrVon"
        txtJahrVon.Size = New Size(214, 20)
        txtJahrVon.TabIndex = 2
        txtJahrVon.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' txtJahrBis
        ' 
        txtJahrBis.AccessibleDescription = "Das letzte Jahr, das übernommen wird."
        txtJahrBis.AccessibleName = "Endjahr"
        txtJahrBis.AccessibleRole = AccessibleRole.ComboBox
        txtJahrBis.IsButtonVisible = False
        txtJahrBis.Location = New Point(432, 94)
        txtJahrBis.Name = "txtJahrBis"
        txtJahrBis.Size = New Size(214, 20)
        txtJahrBis.TabIndex = 3
        txtJahrBis.Type = Standard.Controls.DevEx.Eingabe.eType.DropDown
        ' 
        ' rootTransponiert
        ' 
        rootTransponiert.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        rootTransponiert.GroupBordersVisible = False
        rootTransponiert.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpTransponiert})
        rootTransponiert.Name = "rootTransponiert"
        rootTransponiert.Size = New Size(666, 353)
        rootTransponiert.TextVisible = False
        ' 
        ' grpTransponiert
        ' 
        grpTransponiert.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemModultyp, itemArt, grpZeitraum, leerTransponiert})
        grpTransponiert.Location = New Point(0, 0)
        grpTransponiert.Name = "grpTransponiert"
        grpTransponiert.Size = New Size(646, 333)
        grpTransponiert.Text = "Importoptionen"
        ' 
        ' itemModultyp
        ' 
        itemModultyp.Control = txtModultyp
        itemModultyp.Location = New Point(0, 0)
        itemModultyp.Name = "itemModultyp"
        itemModultyp.Size = New Size(622, 25)
        itemModultyp.Text = "&Modultyp"
        ' 
        ' itemArt
        ' 
        itemArt.Control = txtArt
        itemArt.Location = New Point(0, 25)
        itemArt.Name = "itemArt"
        itemArt.Size = New Size(622, 25)
        itemArt.Text = "&Art"
        ' 
        ' grpZeitraum
        ' 
        grpZeitraum.GroupBordersVisible = False
        grpZeitraum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemJahrVon, itemJahrBis})
        grpZeitraum.LayoutMode = DevExpress.XtraLayout.Utils.LayoutMode.Table
        grpZeitraum.Location = New Point(0, 50)
        grpZeitraum.Name = "grpZeitraum"
        grpZeitraum.OptionsTableLayoutGroup.ColumnDefinitions.AddRange(New DevExpress.XtraLayout.ColumnDefinition() {New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 50R}, New DevExpress.XtraLayout.ColumnDefinition() With {.SizeType = SizeType.Percent, .Width = 50R}})
        grpZeitraum.OptionsTableLayoutGroup.RowDefinitions.AddRange(New DevExpress.XtraLayout.RowDefinition() {New DevExpress.XtraLayout.RowDefinition() With {.SizeType = SizeType.AutoSize, .Height = 0R}})
        grpZeitraum.Size = New Size(622, 25)
        grpZeitraum.TextVisible = False
        ' 
        ' itemJahrVon
        ' 
        itemJahrVon.Control = txtJahrVon
        itemJahrVon.Location = New Point(0, 0)
        itemJahrVon.Name = "itemJahrVon"
        itemJahrVon.OptionsTableLayoutItem.ColumnIndex = 0
        itemJahrVon.Size = New Size(311, 25)
        itemJahrVon.Text = "&Zeitraum von"
        ' 
        ' itemJahrBis
        ' 
        itemJahrBis.Control = txtJahrBis
        itemJahrBis.Location = New Point(311, 0)
        itemJahrBis.Name = "itemJahrBis"
        itemJahrBis.OptionsTableLayoutItem.ColumnIndex = 1
        itemJahrBis.Size = New Size(311, 25)
        itemJahrBis.Text = "&bis"
        ' 
        ' leerTransponiert
        ' 
        leerTransponiert.AllowHotTrack = False
        leerTransponiert.Location = New Point(0, 75)
        leerTransponiert.Name = "leerTransponiert"
        leerTransponiert.Size = New Size(622, 226)
        ' 
        ' frmAssiImportShape
        ' 
        ClientSize = New Size(700, 520)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiImportShape"
        StartPosition = FormStartPosition.CenterScreen
        Text = "Shape-Datei importieren"
        CType(leerTransponiert, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahrBis, ComponentModel.ISupportInitialize).EndInit()
        CType(itemJahrVon, ComponentModel.ISupportInitialize).EndInit()
        CType(grpZeitraum, ComponentModel.ISupportInitialize).EndInit()
        CType(itemArt, ComponentModel.ISupportInitialize).EndInit()
        CType(itemModultyp, ComponentModel.ISupportInitialize).EndInit()
        CType(grpTransponiert, ComponentModel.ISupportInitialize).EndInit()
        CType(rootTransponiert, ComponentModel.ISupportInitialize).EndInit()
        CType(txtJahrBis, ComponentModel.ISupportInitialize).EndInit()
        CType(txtJahrVon, ComponentModel.ISupportInitialize).EndInit()
        CType(txtArt, ComponentModel.ISupportInitialize).EndInit()
        CType(txtModultyp, ComponentModel.ISupportInitialize).EndInit()
        lcTransponiert.ResumeLayout(False)
        CType(lcTransponiert, ComponentModel.ISupportInitialize).EndInit()
        Page_Properties_Transponierte_Orte.ResumeLayout(False)
        CType(leerProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(itemOrtstyp, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImportAsBeobachtungsort, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImportAsGroups, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImportShapeData, ComponentModel.ISupportInitialize).EndInit()
        CType(grpProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootProperties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboOrtstyp, ComponentModel.ISupportInitialize).EndInit()
        CType(chkImportAsBeobachtungsort.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkImportAsGroups.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkImportShapeData.Properties, ComponentModel.ISupportInitialize).EndInit()
        lcProperties.ResumeLayout(False)
        CType(lcProperties, ComponentModel.ISupportInitialize).EndInit()
        Page_Properties.ResumeLayout(False)
        CType(leerElementauswahl, ComponentModel.ISupportInitialize).EndInit()
        CType(itemIDOrtFFHBFN, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGUID_Ort, ComponentModel.ISupportInitialize).EndInit()
        CType(itemSynonyme, ComponentModel.ISupportInitialize).EndInit()
        CType(itemNummer, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(itemBezeichnung, ComponentModel.ISupportInitialize).EndInit()
        CType(grpElementauswahl, ComponentModel.ISupportInitialize).EndInit()
        CType(rootElementauswahl, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField_IDOrtFFHBFN, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField_GUID_Ort, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField_Synonyme, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField_Nummer, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField_Bemerkung, ComponentModel.ISupportInitialize).EndInit()
        CType(cboShapeField_Bezeichnung, ComponentModel.ISupportInitialize).EndInit()
        lcElementauswahl.ResumeLayout(False)
        CType(lcElementauswahl, ComponentModel.ISupportInitialize).EndInit()
        Page_Elementauswahl.ResumeLayout(False)
        CType(leerReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        CType(itemEPSG, ComponentModel.ISupportInitialize).EndInit()
        CType(grpReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        CType(rootReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        CType(cboEPSG, ComponentModel.ISupportInitialize).EndInit()
        lcReferenzsystem.ResumeLayout(False)
        CType(lcReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        Page_Referenzsystem.ResumeLayout(False)
        CType(leerShapeFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDataTable, ComponentModel.ISupportInitialize).EndInit()
        CType(itemShapeFile, ComponentModel.ISupportInitialize).EndInit()
        CType(grpShapeFile, ComponentModel.ISupportInitialize).EndInit()
        CType(rootShapeFile, ComponentModel.ISupportInitialize).EndInit()
        CType(cboDataTable, ComponentModel.ISupportInitialize).EndInit()
        CType(txtShapeFile, ComponentModel.ISupportInitialize).EndInit()
        lcShapeFile.ResumeLayout(False)
        CType(lcShapeFile, ComponentModel.ISupportInitialize).EndInit()
        Page_ShapeFile.ResumeLayout(False)
        WizardControl.ResumeLayout(False)
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_ShapeFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcShapeFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtShapeFile As Standard.Controls.DevEx.EingabeFileDialog
    Friend WithEvents cboDataTable As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootShapeFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpShapeFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShapeFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataTable As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerShapeFile As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Referenzsystem As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcReferenzsystem As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboEPSG As Standard.GIS.Controls.DevEx.Combo_EPSG
    Friend WithEvents rootReferenzsystem As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpReferenzsystem As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemEPSG As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerReferenzsystem As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Elementauswahl As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcElementauswahl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboShapeField_Bezeichnung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_Bemerkung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_Nummer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_Synonyme As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_GUID_Ort As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_IDOrtFFHBFN As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootElementauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpElementauswahl As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBemerkung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonyme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemGUID_Ort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIDOrtFFHBFN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerElementauswahl As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Properties As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcProperties As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkImportShapeData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkImportAsGroups As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkImportAsBeobachtungsort As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboOrtstyp As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpProperties As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemImportShapeData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImportAsGroups As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemImportAsBeobachtungsort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemOrtstyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerProperties As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Properties_Transponierte_Orte As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcTransponiert As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtModultyp As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtArt As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJahrVon As Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtJahrBis As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootTransponiert As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpTransponiert As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemModultyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpZeitraum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemJahrVon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahrBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerTransponiert As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
