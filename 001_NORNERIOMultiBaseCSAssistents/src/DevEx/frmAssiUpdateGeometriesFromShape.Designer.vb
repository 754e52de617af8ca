Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiUpdateGeometriesFromShape
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Page_ShapeFile = New DevExpress.XtraWizard.WizardPage()
        lcShapeFile = New DevExpress.XtraLayout.LayoutControl()
        txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeFileDialog()
        cboDataTable = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        rootShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        grpShapeFile = New DevExpress.XtraLayout.LayoutControlGroup()
        itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemDataTable = New DevExpress.XtraLayout.LayoutControlItem()
        leerShapeFile = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Referenzsystem = New DevExpress.XtraWizard.WizardPage()
        lcReferenzsystem = New DevExpress.XtraLayout.LayoutControl()
        cboEPSG = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_EPSG()
        rootReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        grpReferenzsystem = New DevExpress.XtraLayout.LayoutControlGroup()
        itemEPSG = New DevExpress.XtraLayout.LayoutControlItem()
        leerReferenzsystem = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Zuordnung = New DevExpress.XtraWizard.WizardPage()
        lcZuordnung = New DevExpress.XtraLayout.LayoutControl()
        cboShapeField_GUID_Ort = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboShapeField_Bezeichnung = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboShapeField_Nummer = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboShapeField_Synonyme = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboShapeField_IDOrtFFHBFN = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        chkSearchSubFolder = New DevExpress.XtraEditors.CheckEdit()
        rootZuordnung = New DevExpress.XtraLayout.LayoutControlGroup()
        grpZuordnung = New DevExpress.XtraLayout.LayoutControlGroup()
        itemGUID_Ort = New DevExpress.XtraLayout.LayoutControlItem()
        itemBezeichnung = New DevExpress.XtraLayout.LayoutControlItem()
        itemNummer = New DevExpress.XtraLayout.LayoutControlItem()
        itemSynonyme = New DevExpress.XtraLayout.LayoutControlItem()
        itemIDOrtFFHBFN = New DevExpress.XtraLayout.LayoutControlItem()
        itemSearchSubFolder = New DevExpress.XtraLayout.LayoutControlItem()
        leerZuordnung = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Datenübernahme = New DevExpress.XtraWizard.WizardPage()
        lcDatenuebernahme = New DevExpress.XtraLayout.LayoutControl()
        chkUpdateGeometrie = New DevExpress.XtraEditors.CheckEdit()
        chkUpdatePointFromGeometrie = New DevExpress.XtraEditors.CheckEdit()
        chkUpdatePointFromDataFields = New DevExpress.XtraEditors.CheckEdit()
        cboShapeField_x = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        cboShapeField_y = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        rootDatenuebernahme = New DevExpress.XtraLayout.LayoutControlGroup()
        grpDatenuebernahme = New DevExpress.XtraLayout.LayoutControlGroup()
        itemUpdateGeometrie = New DevExpress.XtraLayout.LayoutControlItem()
        itemUpdatePointFromGeometrie = New DevExpress.XtraLayout.LayoutControlItem()
        itemUpdatePointFromDataFields = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeField_x = New DevExpress.XtraLayout.LayoutControlItem()
        itemShapeField_y = New DevExpress.XtraLayout.LayoutControlItem()
        leerDatenuebernahme = New DevExpress.XtraLayout.EmptySpaceItem()
        DirectCast(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_ShapeFile.SuspendLayout()
        DirectCast(lcShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        lcShapeFile.SuspendLayout()
        DirectCast(txtShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboDataTable, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(rootShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemDataTable, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(leerShapeFile, ComponentModel.ISupportInitialize).BeginInit()
        Page_Referenzsystem.SuspendLayout()
        DirectCast(lcReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        lcReferenzsystem.SuspendLayout()
        DirectCast(cboEPSG, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(rootReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemEPSG, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(leerReferenzsystem, ComponentModel.ISupportInitialize).BeginInit()
        Page_Zuordnung.SuspendLayout()
        DirectCast(lcZuordnung, ComponentModel.ISupportInitialize).BeginInit()
        lcZuordnung.SuspendLayout()
        DirectCast(cboShapeField_GUID_Ort, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField_Bezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField_Nummer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField_Synonyme, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField_IDOrtFFHBFN, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkSearchSubFolder.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(rootZuordnung, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpZuordnung, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemGUID_Ort, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemBezeichnung, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemNummer, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSynonyme, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemIDOrtFFHBFN, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemSearchSubFolder, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(leerZuordnung, ComponentModel.ISupportInitialize).BeginInit()
        Page_Datenübernahme.SuspendLayout()
        DirectCast(lcDatenuebernahme, ComponentModel.ISupportInitialize).BeginInit()
        lcDatenuebernahme.SuspendLayout()
        DirectCast(chkUpdateGeometrie.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkUpdatePointFromGeometrie.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(chkUpdatePointFromDataFields.Properties, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField_x, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(cboShapeField_y, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(rootDatenuebernahme, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(grpDatenuebernahme, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemUpdateGeometrie, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemUpdatePointFromGeometrie, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemUpdatePointFromDataFields, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeField_x, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(itemShapeField_y, ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(leerDatenuebernahme, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.AccessibleDescription = "Assistent für die Aktualisierung von Geometriedaten aus einer Datei."
        WizardControl.AccessibleName = "Assistent"
        WizardControl.Controls.Add(Page_ShapeFile)
        WizardControl.Controls.Add(Page_Referenzsystem)
        WizardControl.Controls.Add(Page_Zuordnung)
        WizardControl.Controls.Add(Page_Datenübernahme)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_ShapeFile, Page_Referenzsystem, Page_Zuordnung, Page_Datenübernahme})
        WizardControl.Size = New Size(700, 520)
        WizardControl.TabIndex = 0
        ' 
        ' Page_ShapeFile
        ' 
        Page_ShapeFile.Controls.Add(lcShapeFile)
        Page_ShapeFile.DescriptionText = "Wählen Sie eine Shape-Datei als Datenquelle aus."
        Page_ShapeFile.Name = "Page_ShapeFile"
        Page_ShapeFile.Size = New Size(666, 353)
        Page_ShapeFile.Text = "Shape-Datei auswählen"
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
        txtShapeFile.AccessibleDescription = "Datei, aus der die Geometriedaten gelesen werden."
        txtShapeFile.AccessibleName = "Importdatei"
        txtShapeFile.AccessibleRole = AccessibleRole.Text
        txtShapeFile.AllowedChars = ""
        txtShapeFile.IsReadOnly = True
        txtShapeFile.Location = New Point(190, 38)
        txtShapeFile.MaxLength = 0
        txtShapeFile.Name = "txtShapeFile"
        txtShapeFile.SelectOnFocus = True
        txtShapeFile.Size = New Size(452, 21)
        txtShapeFile.TabIndex = 0
        txtShapeFile.Value = ""
        ' 
        ' cboDataTable
        ' 
        cboDataTable.AccessibleDescription = "Layer des Geo-Packages, aus dem die Geometrien gelesen werden."
        cboDataTable.AccessibleName = "Layer"
        cboDataTable.AccessibleRole = AccessibleRole.ComboBox
        cboDataTable.AllowedChars = ""
        cboDataTable.Location = New Point(190, 63)
        cboDataTable.Name = "cboDataTable"
        cboDataTable.SelectOnFocus = True
        cboDataTable.Size = New Size(452, 21)
        cboDataTable.TabIndex = 1
        cboDataTable.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' rootShapeFile
        ' 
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
        grpShapeFile.Text = "Importdatei"
        ' 
        ' itemShapeFile
        ' 
        itemShapeFile.Control = txtShapeFile
        itemShapeFile.Location = New Point(0, 0)
        itemShapeFile.MaxSize = New Size(0, 25)
        itemShapeFile.MinSize = New Size(54, 25)
        itemShapeFile.Name = "itemShapeFile"
        itemShapeFile.Size = New Size(622, 25)
        itemShapeFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemShapeFile.Text = "&Importdatei"
        ' 
        ' itemDataTable
        ' 
        itemDataTable.Control = cboDataTable
        itemDataTable.Location = New Point(0, 25)
        itemDataTable.MaxSize = New Size(0, 25)
        itemDataTable.MinSize = New Size(54, 25)
        itemDataTable.Name = "itemDataTable"
        itemDataTable.Size = New Size(622, 25)
        itemDataTable.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDataTable.Text = "&Layer"
        itemDataTable.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' leerShapeFile
        ' 
        leerShapeFile.AllowHotTrack = False
        leerShapeFile.Location = New Point(0, 50)
        leerShapeFile.Name = "leerShapeFile"
        leerShapeFile.Size = New Size(622, 258)
        ' 
        ' Page_Referenzsystem
        ' 
        Page_Referenzsystem.Controls.Add(lcReferenzsystem)
        Page_Referenzsystem.DescriptionText = "Wählen Sie das Referenzsystem der Datenquelle aus."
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
        cboEPSG.AccessibleDescription = "Referenzsystem, in dem die Koordinaten der Datenquelle vorliegen."
        cboEPSG.AccessibleName = "Referenzsystem"
        cboEPSG.AccessibleRole = AccessibleRole.ComboBox
        cboEPSG.Location = New Point(190, 38)
        cboEPSG.Name = "cboEPSG"
        cboEPSG.Size = New Size(452, 21)
        cboEPSG.TabIndex = 0
        ' 
        ' rootReferenzsystem
        ' 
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
        itemEPSG.MaxSize = New Size(0, 25)
        itemEPSG.MinSize = New Size(54, 25)
        itemEPSG.Name = "itemEPSG"
        itemEPSG.Size = New Size(622, 25)
        itemEPSG.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemEPSG.Text = "&Referenzsystem"
        ' 
        ' leerReferenzsystem
        ' 
        leerReferenzsystem.AllowHotTrack = False
        leerReferenzsystem.Location = New Point(0, 25)
        leerReferenzsystem.Name = "leerReferenzsystem"
        leerReferenzsystem.Size = New Size(622, 283)
        ' 
        ' Page_Zuordnung
        ' 
        Page_Zuordnung.Controls.Add(lcZuordnung)
        Page_Zuordnung.DescriptionText = "Legen Sie fest, wie die Zuordnung zu einem vorhandenen Ort erfolgen soll. Für die" &
    " Zuordnung muss eines der ausgewählten Datenfelder mit einem Ort übereinstimmen." &
    ""
        Page_Zuordnung.Name = "Page_Zuordnung"
        Page_Zuordnung.Size = New Size(666, 353)
        Page_Zuordnung.Text = "Zuordnung zu vorhandenen Orten"
        ' 
        ' lcZuordnung
        ' 
        lcZuordnung.Controls.Add(cboShapeField_GUID_Ort)
        lcZuordnung.Controls.Add(cboShapeField_Bezeichnung)
        lcZuordnung.Controls.Add(cboShapeField_Nummer)
        lcZuordnung.Controls.Add(cboShapeField_Synonyme)
        lcZuordnung.Controls.Add(cboShapeField_IDOrtFFHBFN)
        lcZuordnung.Controls.Add(chkSearchSubFolder)
        lcZuordnung.Dock = DockStyle.Fill
        lcZuordnung.Location = New Point(0, 0)
        lcZuordnung.Name = "lcZuordnung"
        lcZuordnung.Root = rootZuordnung
        lcZuordnung.Size = New Size(666, 353)
        lcZuordnung.TabIndex = 0
        lcZuordnung.Text = "lcZuordnung"
        ' 
        ' cboShapeField_GUID_Ort
        ' 
        cboShapeField_GUID_Ort.AccessibleDescription = "Datenfeld mit der Kennung des Ortes."
        cboShapeField_GUID_Ort.AccessibleName = "GUID_Ort"
        cboShapeField_GUID_Ort.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_GUID_Ort.AllowedChars = ""
        cboShapeField_GUID_Ort.Location = New Point(190, 38)
        cboShapeField_GUID_Ort.Name = "cboShapeField_GUID_Ort"
        cboShapeField_GUID_Ort.SelectOnFocus = True
        cboShapeField_GUID_Ort.Size = New Size(452, 21)
        cboShapeField_GUID_Ort.TabIndex = 0
        cboShapeField_GUID_Ort.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' cboShapeField_Bezeichnung
        ' 
        cboShapeField_Bezeichnung.AccessibleDescription = "Datenfeld mit der Bezeichnung des Ortes."
        cboShapeField_Bezeichnung.AccessibleName = "Ortsbezeichnung"
        cboShapeField_Bezeichnung.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Bezeichnung.AllowedChars = ""
        cboShapeField_Bezeichnung.Location = New Point(190, 63)
        cboShapeField_Bezeichnung.Name = "cboShapeField_Bezeichnung"
        cboShapeField_Bezeichnung.SelectOnFocus = True
        cboShapeField_Bezeichnung.Size = New Size(452, 21)
        cboShapeField_Bezeichnung.TabIndex = 1
        cboShapeField_Bezeichnung.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' cboShapeField_Nummer
        ' 
        cboShapeField_Nummer.AccessibleDescription = "Datenfeld mit der Nummer des Ortes."
        cboShapeField_Nummer.AccessibleName = "Nummer"
        cboShapeField_Nummer.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Nummer.AllowedChars = ""
        cboShapeField_Nummer.Location = New Point(190, 88)
        cboShapeField_Nummer.Name = "cboShapeField_Nummer"
        cboShapeField_Nummer.SelectOnFocus = True
        cboShapeField_Nummer.Size = New Size(452, 21)
        cboShapeField_Nummer.TabIndex = 2
        cboShapeField_Nummer.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' cboShapeField_Synonyme
        ' 
        cboShapeField_Synonyme.AccessibleDescription = "Datenfeld mit den Synonymen des Ortes."
        cboShapeField_Synonyme.AccessibleName = "Synonyme"
        cboShapeField_Synonyme.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_Synonyme.AllowedChars = ""
        cboShapeField_Synonyme.Location = New Point(190, 113)
        cboShapeField_Synonyme.Name = "cboShapeField_Synonyme"
        cboShapeField_Synonyme.SelectOnFocus = True
        cboShapeField_Synonyme.Size = New Size(452, 21)
        cboShapeField_Synonyme.TabIndex = 3
        cboShapeField_Synonyme.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' cboShapeField_IDOrtFFHBFN
        ' 
        cboShapeField_IDOrtFFHBFN.AccessibleDescription = "Datenfeld mit der Ortskennung des BfN."
        cboShapeField_IDOrtFFHBFN.AccessibleName = "Ortskennung BfN"
        cboShapeField_IDOrtFFHBFN.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_IDOrtFFHBFN.AllowedChars = ""
        cboShapeField_IDOrtFFHBFN.Location = New Point(190, 138)
        cboShapeField_IDOrtFFHBFN.Name = "cboShapeField_IDOrtFFHBFN"
        cboShapeField_IDOrtFFHBFN.SelectOnFocus = True
        cboShapeField_IDOrtFFHBFN.Size = New Size(452, 21)
        cboShapeField_IDOrtFFHBFN.TabIndex = 4
        cboShapeField_IDOrtFFHBFN.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' chkSearchSubFolder
        ' 
        chkSearchSubFolder.AccessibleDescription = "Sucht den Ort auch in untergeordneten Ordnern."
        chkSearchSubFolder.AccessibleName = "Ort auch in Unterordnern suchen"
        chkSearchSubFolder.AccessibleRole = AccessibleRole.CheckButton
        chkSearchSubFolder.Location = New Point(26, 163)
        chkSearchSubFolder.Name = "chkSearchSubFolder"
        chkSearchSubFolder.Properties.Caption = "Ort auch in &Unterordnern suchen"
        chkSearchSubFolder.Size = New Size(616, 20)
        chkSearchSubFolder.StyleController = lcZuordnung
        chkSearchSubFolder.TabIndex = 5
        ' 
        ' rootZuordnung
        ' 
        rootZuordnung.GroupBordersVisible = False
        rootZuordnung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpZuordnung})
        rootZuordnung.Name = "rootZuordnung"
        rootZuordnung.Size = New Size(666, 353)
        rootZuordnung.TextVisible = False
        ' 
        ' grpZuordnung
        ' 
        grpZuordnung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemGUID_Ort, itemBezeichnung, itemNummer, itemSynonyme, itemIDOrtFFHBFN, itemSearchSubFolder, leerZuordnung})
        grpZuordnung.Location = New Point(0, 0)
        grpZuordnung.Name = "grpZuordnung"
        grpZuordnung.Size = New Size(646, 333)
        grpZuordnung.Text = "Datenfelder für die Zuordnung zu einem Ort"
        ' 
        ' itemGUID_Ort
        ' 
        itemGUID_Ort.Control = cboShapeField_GUID_Ort
        itemGUID_Ort.Location = New Point(0, 0)
        itemGUID_Ort.MaxSize = New Size(0, 25)
        itemGUID_Ort.MinSize = New Size(54, 25)
        itemGUID_Ort.Name = "itemGUID_Ort"
        itemGUID_Ort.Size = New Size(622, 25)
        itemGUID_Ort.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemGUID_Ort.Text = "&GUID_Ort"
        ' 
        ' itemBezeichnung
        ' 
        itemBezeichnung.Control = cboShapeField_Bezeichnung
        itemBezeichnung.Location = New Point(0, 25)
        itemBezeichnung.MaxSize = New Size(0, 25)
        itemBezeichnung.MinSize = New Size(54, 25)
        itemBezeichnung.Name = "itemBezeichnung"
        itemBezeichnung.Size = New Size(622, 25)
        itemBezeichnung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemBezeichnung.Text = "Orts&bezeichnung"
        ' 
        ' itemNummer
        ' 
        itemNummer.Control = cboShapeField_Nummer
        itemNummer.Location = New Point(0, 50)
        itemNummer.MaxSize = New Size(0, 25)
        itemNummer.MinSize = New Size(54, 25)
        itemNummer.Name = "itemNummer"
        itemNummer.Size = New Size(622, 25)
        itemNummer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemNummer.Text = "&Nummer"
        ' 
        ' itemSynonyme
        ' 
        itemSynonyme.Control = cboShapeField_Synonyme
        itemSynonyme.Location = New Point(0, 75)
        itemSynonyme.MaxSize = New Size(0, 25)
        itemSynonyme.MinSize = New Size(54, 25)
        itemSynonyme.Name = "itemSynonyme"
        itemSynonyme.Size = New Size(622, 25)
        itemSynonyme.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemSynonyme.Text = "&Synonyme"
        ' 
        ' itemIDOrtFFHBFN
        ' 
        itemIDOrtFFHBFN.Control = cboShapeField_IDOrtFFHBFN
        itemIDOrtFFHBFN.Location = New Point(0, 100)
        itemIDOrtFFHBFN.MaxSize = New Size(0, 25)
        itemIDOrtFFHBFN.MinSize = New Size(54, 25)
        itemIDOrtFFHBFN.Name = "itemIDOrtFFHBFN"
        itemIDOrtFFHBFN.Size = New Size(622, 25)
        itemIDOrtFFHBFN.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemIDOrtFFHBFN.Text = "Ortskennung (Bf&N)"
        ' 
        ' itemSearchSubFolder
        ' 
        itemSearchSubFolder.Control = chkSearchSubFolder
        itemSearchSubFolder.Location = New Point(0, 125)
        itemSearchSubFolder.MaxSize = New Size(0, 25)
        itemSearchSubFolder.MinSize = New Size(54, 25)
        itemSearchSubFolder.Name = "itemSearchSubFolder"
        itemSearchSubFolder.Size = New Size(622, 25)
        itemSearchSubFolder.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemSearchSubFolder.TextVisible = False
        ' 
        ' leerZuordnung
        ' 
        leerZuordnung.AllowHotTrack = False
        leerZuordnung.Location = New Point(0, 150)
        leerZuordnung.Name = "leerZuordnung"
        leerZuordnung.Size = New Size(622, 158)
        ' 
        ' Page_Datenübernahme
        ' 
        Page_Datenübernahme.Controls.Add(lcDatenuebernahme)
        Page_Datenübernahme.DescriptionText = "Legen Sie fest, welche Daten an den vorhandenen Orten aktualisiert werden sollen." &
    ""
        Page_Datenübernahme.Name = "Page_Datenübernahme"
        Page_Datenübernahme.Size = New Size(666, 353)
        Page_Datenübernahme.Text = "Datenübernahme"
        ' 
        ' lcDatenuebernahme
        ' 
        lcDatenuebernahme.Controls.Add(chkUpdateGeometrie)
        lcDatenuebernahme.Controls.Add(chkUpdatePointFromGeometrie)
        lcDatenuebernahme.Controls.Add(chkUpdatePointFromDataFields)
        lcDatenuebernahme.Controls.Add(cboShapeField_x)
        lcDatenuebernahme.Controls.Add(cboShapeField_y)
        lcDatenuebernahme.Dock = DockStyle.Fill
        lcDatenuebernahme.Location = New Point(0, 0)
        lcDatenuebernahme.Name = "lcDatenuebernahme"
        lcDatenuebernahme.Root = rootDatenuebernahme
        lcDatenuebernahme.Size = New Size(666, 353)
        lcDatenuebernahme.TabIndex = 0
        lcDatenuebernahme.Text = "lcDatenuebernahme"
        ' 
        ' chkUpdateGeometrie
        ' 
        chkUpdateGeometrie.AccessibleDescription = "Übernimmt die Geometrie aus der Datenquelle an den Ort."
        chkUpdateGeometrie.AccessibleName = "Ortsgeometrie aktualisieren"
        chkUpdateGeometrie.AccessibleRole = AccessibleRole.CheckButton
        chkUpdateGeometrie.Location = New Point(26, 38)
        chkUpdateGeometrie.Name = "chkUpdateGeometrie"
        chkUpdateGeometrie.Properties.Caption = "Ortsgeometrie &aktualisieren"
        chkUpdateGeometrie.Size = New Size(616, 20)
        chkUpdateGeometrie.StyleController = lcDatenuebernahme
        chkUpdateGeometrie.TabIndex = 0
        ' 
        ' chkUpdatePointFromGeometrie
        ' 
        chkUpdatePointFromGeometrie.AccessibleDescription = "Berechnet die Ortskoordinate aus der neuen Geometrie."
        chkUpdatePointFromGeometrie.AccessibleName = "Ortskoordinate aus neuer Ortsgeometrie aktualisieren"
        chkUpdatePointFromGeometrie.AccessibleRole = AccessibleRole.CheckButton
        chkUpdatePointFromGeometrie.Location = New Point(26, 63)
        chkUpdatePointFromGeometrie.Name = "chkUpdatePointFromGeometrie"
        chkUpdatePointFromGeometrie.Properties.Caption = "Ortskoordinate aus neuer &Ortsgeometrie aktualisieren"
        chkUpdatePointFromGeometrie.Size = New Size(616, 20)
        chkUpdatePointFromGeometrie.StyleController = lcDatenuebernahme
        chkUpdatePointFromGeometrie.TabIndex = 1
        ' 
        ' chkUpdatePointFromDataFields
        ' 
        chkUpdatePointFromDataFields.AccessibleDescription = "Übernimmt die Ortskoordinate aus zwei Datenfeldern der Quelle."
        chkUpdatePointFromDataFields.AccessibleName = "Ortskoordinate aus Attributdaten übernehmen"
        chkUpdatePointFromDataFields.AccessibleRole = AccessibleRole.CheckButton
        chkUpdatePointFromDataFields.Location = New Point(26, 88)
        chkUpdatePointFromDataFields.Name = "chkUpdatePointFromDataFields"
        chkUpdatePointFromDataFields.Properties.Caption = "Ortskoordinate aus A&ttributdaten übernehmen"
        chkUpdatePointFromDataFields.Size = New Size(616, 20)
        chkUpdatePointFromDataFields.StyleController = lcDatenuebernahme
        chkUpdatePointFromDataFields.TabIndex = 2
        ' 
        ' cboShapeField_x
        ' 
        cboShapeField_x.AccessibleDescription = "Datenfeld mit dem X-Wert der Ortskoordinate."
        cboShapeField_x.AccessibleName = "Feld für X-Wert"
        cboShapeField_x.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_x.AllowedChars = ""
        cboShapeField_x.Location = New Point(190, 113)
        cboShapeField_x.Name = "cboShapeField_x"
        cboShapeField_x.SelectOnFocus = True
        cboShapeField_x.Size = New Size(452, 21)
        cboShapeField_x.TabIndex = 3
        cboShapeField_x.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' cboShapeField_y
        ' 
        cboShapeField_y.AccessibleDescription = "Datenfeld mit dem Y-Wert der Ortskoordinate."
        cboShapeField_y.AccessibleName = "Feld für Y-Wert"
        cboShapeField_y.AccessibleRole = AccessibleRole.ComboBox
        cboShapeField_y.AllowedChars = ""
        cboShapeField_y.Location = New Point(190, 138)
        cboShapeField_y.Name = "cboShapeField_y"
        cboShapeField_y.SelectOnFocus = True
        cboShapeField_y.Size = New Size(452, 21)
        cboShapeField_y.TabIndex = 4
        cboShapeField_y.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.Textbox
        ' 
        ' rootDatenuebernahme
        ' 
        rootDatenuebernahme.GroupBordersVisible = False
        rootDatenuebernahme.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpDatenuebernahme})
        rootDatenuebernahme.Name = "rootDatenuebernahme"
        rootDatenuebernahme.Size = New Size(666, 353)
        rootDatenuebernahme.TextVisible = False
        ' 
        ' grpDatenuebernahme
        ' 
        grpDatenuebernahme.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemUpdateGeometrie, itemUpdatePointFromGeometrie, itemUpdatePointFromDataFields, itemShapeField_x, itemShapeField_y, leerDatenuebernahme})
        grpDatenuebernahme.Location = New Point(0, 0)
        grpDatenuebernahme.Name = "grpDatenuebernahme"
        grpDatenuebernahme.Size = New Size(646, 333)
        grpDatenuebernahme.Text = "Übernahme von Geometriedaten"
        ' 
        ' itemUpdateGeometrie
        ' 
        itemUpdateGeometrie.Control = chkUpdateGeometrie
        itemUpdateGeometrie.Location = New Point(0, 0)
        itemUpdateGeometrie.MaxSize = New Size(0, 25)
        itemUpdateGeometrie.MinSize = New Size(54, 25)
        itemUpdateGeometrie.Name = "itemUpdateGeometrie"
        itemUpdateGeometrie.Size = New Size(622, 25)
        itemUpdateGeometrie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUpdateGeometrie.TextVisible = False
        ' 
        ' itemUpdatePointFromGeometrie
        ' 
        itemUpdatePointFromGeometrie.Control = chkUpdatePointFromGeometrie
        itemUpdatePointFromGeometrie.Location = New Point(0, 25)
        itemUpdatePointFromGeometrie.MaxSize = New Size(0, 25)
        itemUpdatePointFromGeometrie.MinSize = New Size(54, 25)
        itemUpdatePointFromGeometrie.Name = "itemUpdatePointFromGeometrie"
        itemUpdatePointFromGeometrie.Size = New Size(622, 25)
        itemUpdatePointFromGeometrie.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUpdatePointFromGeometrie.TextVisible = False
        ' 
        ' itemUpdatePointFromDataFields
        ' 
        itemUpdatePointFromDataFields.Control = chkUpdatePointFromDataFields
        itemUpdatePointFromDataFields.Location = New Point(0, 50)
        itemUpdatePointFromDataFields.MaxSize = New Size(0, 25)
        itemUpdatePointFromDataFields.MinSize = New Size(54, 25)
        itemUpdatePointFromDataFields.Name = "itemUpdatePointFromDataFields"
        itemUpdatePointFromDataFields.Size = New Size(622, 25)
        itemUpdatePointFromDataFields.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUpdatePointFromDataFields.TextVisible = False
        ' 
        ' itemShapeField_x
        ' 
        itemShapeField_x.Control = cboShapeField_x
        itemShapeField_x.Location = New Point(0, 75)
        itemShapeField_x.MaxSize = New Size(0, 25)
        itemShapeField_x.MinSize = New Size(54, 25)
        itemShapeField_x.Name = "itemShapeField_x"
        itemShapeField_x.Size = New Size(622, 25)
        itemShapeField_x.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemShapeField_x.Text = "Feld für &X-Wert"
        ' 
        ' itemShapeField_y
        ' 
        itemShapeField_y.Control = cboShapeField_y
        itemShapeField_y.Location = New Point(0, 100)
        itemShapeField_y.MaxSize = New Size(0, 25)
        itemShapeField_y.MinSize = New Size(54, 25)
        itemShapeField_y.Name = "itemShapeField_y"
        itemShapeField_y.Size = New Size(622, 25)
        itemShapeField_y.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemShapeField_y.Text = "Feld für &Y-Wert"
        ' 
        ' leerDatenuebernahme
        ' 
        leerDatenuebernahme.AllowHotTrack = False
        leerDatenuebernahme.Location = New Point(0, 125)
        leerDatenuebernahme.Name = "leerDatenuebernahme"
        leerDatenuebernahme.Size = New Size(622, 183)
        ' 
        ' frmAssiUpdateGeometriesFromShape
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(700, 520)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiUpdateGeometriesFromShape"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Geometriedaten aus Shape-Datei aktualisieren"
        DirectCast(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_ShapeFile.ResumeLayout(False)
        DirectCast(lcShapeFile, ComponentModel.ISupportInitialize).EndInit()
        lcShapeFile.ResumeLayout(False)
        DirectCast(txtShapeFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboDataTable, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(rootShapeFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpShapeFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeFile, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemDataTable, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(leerShapeFile, ComponentModel.ISupportInitialize).EndInit()
        Page_Referenzsystem.ResumeLayout(False)
        DirectCast(lcReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        lcReferenzsystem.ResumeLayout(False)
        DirectCast(cboEPSG, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(rootReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemEPSG, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(leerReferenzsystem, ComponentModel.ISupportInitialize).EndInit()
        Page_Zuordnung.ResumeLayout(False)
        DirectCast(lcZuordnung, ComponentModel.ISupportInitialize).EndInit()
        lcZuordnung.ResumeLayout(False)
        DirectCast(cboShapeField_GUID_Ort, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField_Bezeichnung, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField_Nummer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField_Synonyme, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField_IDOrtFFHBFN, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkSearchSubFolder.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(rootZuordnung, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpZuordnung, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemGUID_Ort, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemBezeichnung, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemNummer, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSynonyme, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemIDOrtFFHBFN, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemSearchSubFolder, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(leerZuordnung, ComponentModel.ISupportInitialize).EndInit()
        Page_Datenübernahme.ResumeLayout(False)
        DirectCast(lcDatenuebernahme, ComponentModel.ISupportInitialize).EndInit()
        lcDatenuebernahme.ResumeLayout(False)
        DirectCast(chkUpdateGeometrie.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkUpdatePointFromGeometrie.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(chkUpdatePointFromDataFields.Properties, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField_x, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(cboShapeField_y, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(rootDatenuebernahme, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(grpDatenuebernahme, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemUpdateGeometrie, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemUpdatePointFromGeometrie, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemUpdatePointFromDataFields, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeField_x, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(itemShapeField_y, ComponentModel.ISupportInitialize).EndInit()
        DirectCast(leerDatenuebernahme, ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents Page_Zuordnung As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZuordnung As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboShapeField_GUID_Ort As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_Bezeichnung As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_Nummer As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_Synonyme As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_IDOrtFFHBFN As Standard.Controls.DevEx.Eingabe
    Friend WithEvents chkSearchSubFolder As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootZuordnung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZuordnung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGUID_Ort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBezeichnung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemNummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSynonyme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemIDOrtFFHBFN As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSearchSubFolder As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZuordnung As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Datenübernahme As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenuebernahme As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkUpdateGeometrie As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUpdatePointFromGeometrie As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUpdatePointFromDataFields As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboShapeField_x As Standard.Controls.DevEx.Eingabe
    Friend WithEvents cboShapeField_y As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootDatenuebernahme As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenuebernahme As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUpdateGeometrie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUpdatePointFromGeometrie As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUpdatePointFromDataFields As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeField_x As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeField_y As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenuebernahme As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
