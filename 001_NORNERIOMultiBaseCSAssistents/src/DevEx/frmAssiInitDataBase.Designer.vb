Imports NORNERIO.Standard.Controls.DevEx

Namespace DevEx
Partial Class frmAssiInitDataBase
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Erforderliche Methode für die Designerunterstützung
    'Der Inhalt der Methode darf nicht mit dem Code-Editor geändert werden.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        WizardControl = New WizardEx()
        Page_SelectDataBase = New DevExpress.XtraWizard.WizardPage()
        lcSelectDataBase = New DevExpress.XtraLayout.LayoutControl()
        lstDataBases = New DevExpress.XtraEditors.CheckedListBoxControl()
        rootSelectDataBase = New DevExpress.XtraLayout.LayoutControlGroup()
        grpSelectDataBase = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDataBases = New DevExpress.XtraLayout.LayoutControlItem()
        Page_SummaryDB = New DevExpress.XtraWizard.WizardPage()
        lcSummaryDB = New DevExpress.XtraLayout.LayoutControl()
        txtDataBase = New Eingabe()
        GridGrouping = New GridEx()
        rootSummaryDB = New DevExpress.XtraLayout.LayoutControlGroup()
        grpSummaryDB = New DevExpress.XtraLayout.LayoutControlGroup()
        itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        itemGridGrouping = New DevExpress.XtraLayout.LayoutControlItem()
        Page_Optionen = New DevExpress.XtraWizard.WizardPage()
        lcOptionen = New DevExpress.XtraLayout.LayoutControl()
        chkImportStammdatenFromFile = New DevExpress.XtraEditors.CheckEdit()
        txtStammdatenFile = New EingabeTextButton()
        chkClearDokumentsDataBase = New DevExpress.XtraEditors.CheckEdit()
        chkClearDokuments = New DevExpress.XtraEditors.CheckEdit()
        chkUseUserFromDataBase = New DevExpress.XtraEditors.CheckEdit()
        chkUseUserSQLFromDataBase = New DevExpress.XtraEditors.CheckEdit()
        chkUseUserQuerysFromDataBase = New DevExpress.XtraEditors.CheckEdit()
        chkAktivateUserManagement = New DevExpress.XtraEditors.CheckEdit()
        rootOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        grpOptionen = New DevExpress.XtraLayout.LayoutControlGroup()
        itemImportStammdaten = New DevExpress.XtraLayout.LayoutControlItem()
        itemStammdatenFile = New DevExpress.XtraLayout.LayoutControlItem()
        itemClearDokumentsDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        itemClearDokuments = New DevExpress.XtraLayout.LayoutControlItem()
        itemUseUserFromDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        itemUseUserSQLFromDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        itemUseUserQuerysFromDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        itemAktivateUserManagement = New DevExpress.XtraLayout.LayoutControlItem()
        leerOptionen = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Summary = New DevExpress.XtraWizard.WizardPage()
        lcSummary = New DevExpress.XtraLayout.LayoutControl()
        lstWorkItems = New DevExpress.XtraEditors.ListBoxControl()
        cmdInitDataBase = New DevExpress.XtraEditors.SimpleButton()
        rootSummary = New DevExpress.XtraLayout.LayoutControlGroup()
        grpSummary = New DevExpress.XtraLayout.LayoutControlGroup()
        itemWorkItems = New DevExpress.XtraLayout.LayoutControlItem()
        itemInitDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        leerSummary = New DevExpress.XtraLayout.EmptySpaceItem()
        Page_Result = New DevExpress.XtraWizard.WizardPage()
        lcResult = New DevExpress.XtraLayout.LayoutControl()
        lstResults = New DevExpress.XtraEditors.ListBoxControl()
        Progress = New DevExpress.XtraEditors.ProgressBarControl()
        ProgressMarquee = New DevExpress.XtraEditors.MarqueeProgressBarControl()
        lblProgress = New DevExpress.XtraEditors.LabelControl()
        rootResult = New DevExpress.XtraLayout.LayoutControlGroup()
        grpResult = New DevExpress.XtraLayout.LayoutControlGroup()
        itemResults = New DevExpress.XtraLayout.LayoutControlItem()
        itemProgress = New DevExpress.XtraLayout.LayoutControlItem()
        itemProgressMarquee = New DevExpress.XtraLayout.LayoutControlItem()
        itemlblProgress = New DevExpress.XtraLayout.LayoutControlItem()
        CType(WizardControl, ComponentModel.ISupportInitialize).BeginInit()
        WizardControl.SuspendLayout()
        Page_SelectDataBase.SuspendLayout()
        CType(lcSelectDataBase, ComponentModel.ISupportInitialize).BeginInit()
        lcSelectDataBase.SuspendLayout()
        CType(lstDataBases, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootSelectDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpSelectDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDataBases, ComponentModel.ISupportInitialize).BeginInit()
        Page_SummaryDB.SuspendLayout()
        CType(lcSummaryDB, ComponentModel.ISupportInitialize).BeginInit()
        lcSummaryDB.SuspendLayout()
        CType(txtDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(GridGrouping, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootSummaryDB, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpSummaryDB, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemGridGrouping, ComponentModel.ISupportInitialize).BeginInit()
        Page_Optionen.SuspendLayout()
        CType(lcOptionen, ComponentModel.ISupportInitialize).BeginInit()
        lcOptionen.SuspendLayout()
        CType(chkImportStammdatenFromFile.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtStammdatenFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClearDokumentsDataBase.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClearDokuments.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseUserFromDataBase.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseUserSQLFromDataBase.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkUseUserQuerysFromDataBase.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkAktivateUserManagement.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootOptionen, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpOptionen, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemImportStammdaten, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemStammdatenFile, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemClearDokumentsDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemClearDokuments, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseUserFromDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseUserSQLFromDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemUseUserQuerysFromDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAktivateUserManagement, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerOptionen, ComponentModel.ISupportInitialize).BeginInit()
        Page_Summary.SuspendLayout()
        CType(lcSummary, ComponentModel.ISupportInitialize).BeginInit()
        lcSummary.SuspendLayout()
        CType(lstWorkItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootSummary, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpSummary, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemWorkItems, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemInitDataBase, ComponentModel.ISupportInitialize).BeginInit()
        CType(leerSummary, ComponentModel.ISupportInitialize).BeginInit()
        Page_Result.SuspendLayout()
        CType(lcResult, ComponentModel.ISupportInitialize).BeginInit()
        lcResult.SuspendLayout()
        CType(lstResults, ComponentModel.ISupportInitialize).BeginInit()
        CType(Progress.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(ProgressMarquee.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(rootResult, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpResult, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemResults, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemProgress, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemProgressMarquee, ComponentModel.ISupportInitialize).BeginInit()
        CType(itemlblProgress, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' WizardControl
        ' 
        WizardControl.Controls.Add(Page_SelectDataBase)
        WizardControl.Controls.Add(Page_SummaryDB)
        WizardControl.Controls.Add(Page_Optionen)
        WizardControl.Controls.Add(Page_Summary)
        WizardControl.Controls.Add(Page_Result)
        WizardControl.Dock = DockStyle.Fill
        WizardControl.Location = New Point(0, 0)
        WizardControl.Name = "WizardControl"
        WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Page_SelectDataBase, Page_SummaryDB, Page_Optionen, Page_Summary, Page_Result})
        WizardControl.Size = New Size(700, 520)
        WizardControl.TabIndex = 0
        ' 
        ' Page_SelectDataBase
        ' 
        Page_SelectDataBase.Controls.Add(lcSelectDataBase)
        Page_SelectDataBase.DescriptionText = "Legen Sie hier fest, welche Datenbanken Sie initialisieren möchten."
        Page_SelectDataBase.Name = "Page_SelectDataBase"
        Page_SelectDataBase.Size = New Size(666, 353)
        Page_SelectDataBase.Text = "Datenbanken auswählen"
        ' 
        ' lcSelectDataBase
        ' 
        lcSelectDataBase.Controls.Add(lstDataBases)
        lcSelectDataBase.Dock = DockStyle.Fill
        lcSelectDataBase.Location = New Point(0, 0)
        lcSelectDataBase.Name = "lcSelectDataBase"
        lcSelectDataBase.Root = rootSelectDataBase
        lcSelectDataBase.Size = New Size(666, 353)
        lcSelectDataBase.TabIndex = 0
        lcSelectDataBase.Text = "lcSelectDataBase"
        ' 
        ' lstDataBases
        ' 
        lstDataBases.AccessibleDescription = "Datenbanken, die initialisiert werden sollen."
        lstDataBases.AccessibleName = "Zu initialisierende Datenbanken"
        lstDataBases.AccessibleRole = AccessibleRole.List
        lstDataBases.CheckOnClick = True
        lstDataBases.Location = New Point(26, 38)
        lstDataBases.Name = "lstDataBases"
        lstDataBases.Size = New Size(616, 293)
        lstDataBases.StyleController = lcSelectDataBase
        lstDataBases.TabIndex = 0
        ' 
        ' rootSelectDataBase
        ' 
        rootSelectDataBase.GroupBordersVisible = False
        rootSelectDataBase.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpSelectDataBase})
        rootSelectDataBase.Name = "rootSelectDataBase"
        rootSelectDataBase.Size = New Size(666, 353)
        rootSelectDataBase.TextVisible = False
        ' 
        ' grpSelectDataBase
        ' 
        grpSelectDataBase.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDataBases})
        grpSelectDataBase.Location = New Point(0, 0)
        grpSelectDataBase.Name = "grpSelectDataBase"
        grpSelectDataBase.Size = New Size(646, 333)
        grpSelectDataBase.Text = "Zu initialisierende Datenbanken festlegen"
        ' 
        ' itemDataBases
        ' 
        itemDataBases.Control = lstDataBases
        itemDataBases.Location = New Point(0, 0)
        itemDataBases.Name = "itemDataBases"
        itemDataBases.Size = New Size(622, 308)
        itemDataBases.TextVisible = False
        ' 
        ' Page_SummaryDB
        ' 
        Page_SummaryDB.Controls.Add(lcSummaryDB)
        Page_SummaryDB.DescriptionText = "Prüfen Sie hier, dass die Datenbanken keine benötigten Daten mehr enthalten."
        Page_SummaryDB.Name = "Page_SummaryDB"
        Page_SummaryDB.Size = New Size(666, 353)
        Page_SummaryDB.Text = "Datenbanken überprüfen"
        ' 
        ' lcSummaryDB
        ' 
        lcSummaryDB.Controls.Add(txtDataBase)
        lcSummaryDB.Controls.Add(GridGrouping)
        lcSummaryDB.Dock = DockStyle.Fill
        lcSummaryDB.Location = New Point(0, 0)
        lcSummaryDB.Name = "lcSummaryDB"
        lcSummaryDB.Root = rootSummaryDB
        lcSummaryDB.Size = New Size(666, 353)
        lcSummaryDB.TabIndex = 0
        lcSummaryDB.Text = "lcSummaryDB"
        ' 
        ' txtDataBase
        ' 
        txtDataBase.AccessibleDescription = "Datenbank, deren Eigenschaften unten angezeigt werden."
        txtDataBase.AccessibleName = "Datenbank"
        txtDataBase.AccessibleRole = AccessibleRole.DropList
        txtDataBase.IsButtonVisible = False
        txtDataBase.Location = New Point(26, 38)
        txtDataBase.Name = "txtDataBase"
        txtDataBase.Size = New Size(616, 21)
        txtDataBase.TabIndex = 0
        txtDataBase.Type = Eingabe.eType.Textbox
        txtDataBase.Value = ""
        ' 
        ' GridGrouping
        ' 
        GridGrouping.AccessibleDescription = "Eigenschaften der gewählten Datenbank."
        GridGrouping.AccessibleName = "Eigenschaften"
        GridGrouping.AccessibleRole = AccessibleRole.Table
        GridGrouping.Location = New Point(26, 63)
        GridGrouping.Name = "GridGrouping"
        GridGrouping.Size = New Size(616, 268)
        GridGrouping.TabIndex = 1
        ' 
        ' rootSummaryDB
        ' 
        rootSummaryDB.GroupBordersVisible = False
        rootSummaryDB.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpSummaryDB})
        rootSummaryDB.Name = "rootSummaryDB"
        rootSummaryDB.Size = New Size(666, 353)
        rootSummaryDB.TextVisible = False
        ' 
        ' grpSummaryDB
        ' 
        grpSummaryDB.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemDataBase, itemGridGrouping})
        grpSummaryDB.Location = New Point(0, 0)
        grpSummaryDB.Name = "grpSummaryDB"
        grpSummaryDB.Size = New Size(646, 333)
        grpSummaryDB.Text = "Eigenschaften der zu initialisierenden Datenbanken"
        ' 
        ' itemDataBase
        ' 
        itemDataBase.Control = txtDataBase
        itemDataBase.Location = New Point(0, 0)
        itemDataBase.MaxSize = New Size(0, 25)
        itemDataBase.MinSize = New Size(54, 25)
        itemDataBase.Name = "itemDataBase"
        itemDataBase.Size = New Size(622, 25)
        itemDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemDataBase.TextVisible = False
        ' 
        ' itemGridGrouping
        ' 
        itemGridGrouping.Control = GridGrouping
        itemGridGrouping.Location = New Point(0, 25)
        itemGridGrouping.Name = "itemGridGrouping"
        itemGridGrouping.Size = New Size(622, 283)
        itemGridGrouping.TextVisible = False
        ' 
        ' Page_Optionen
        ' 
        Page_Optionen.Controls.Add(lcOptionen)
        Page_Optionen.DescriptionText = "Legen Sie hier weitere Optionen für das Initialisieren der Datenbanken fest."
        Page_Optionen.Name = "Page_Optionen"
        Page_Optionen.Size = New Size(666, 353)
        Page_Optionen.Text = "Optionen festlegen"
        ' 
        ' lcOptionen
        ' 
        lcOptionen.Controls.Add(chkImportStammdatenFromFile)
        lcOptionen.Controls.Add(txtStammdatenFile)
        lcOptionen.Controls.Add(chkClearDokumentsDataBase)
        lcOptionen.Controls.Add(chkClearDokuments)
        lcOptionen.Controls.Add(chkUseUserFromDataBase)
        lcOptionen.Controls.Add(chkUseUserSQLFromDataBase)
        lcOptionen.Controls.Add(chkUseUserQuerysFromDataBase)
        lcOptionen.Controls.Add(chkAktivateUserManagement)
        lcOptionen.Dock = DockStyle.Fill
        lcOptionen.Location = New Point(0, 0)
        lcOptionen.Name = "lcOptionen"
        lcOptionen.Root = rootOptionen
        lcOptionen.Size = New Size(666, 353)
        lcOptionen.TabIndex = 0
        lcOptionen.Text = "lcOptionen"
        ' 
        ' chkImportStammdatenFromFile
        ' 
        chkImportStammdatenFromFile.AccessibleDescription = "Übernimmt die Stammdaten aus einer Datei statt aus der Vorlage."
        chkImportStammdatenFromFile.AccessibleName = "Stammdaten aus Datei importieren"
        chkImportStammdatenFromFile.Location = New Point(26, 38)
        chkImportStammdatenFromFile.Name = "chkImportStammdatenFromFile"
        chkImportStammdatenFromFile.Properties.Caption = "&Stammdaten aus Datei importieren"
        chkImportStammdatenFromFile.Size = New Size(616, 20)
        chkImportStammdatenFromFile.StyleController = lcOptionen
        chkImportStammdatenFromFile.TabIndex = 0
        ' 
        ' txtStammdatenFile
        ' 
        txtStammdatenFile.AccessibleDescription = "Datei, aus der die Stammdaten übernommen werden."
        txtStammdatenFile.AccessibleName = "Importdatei"
        txtStammdatenFile.AccessibleRole = AccessibleRole.Text
        txtStammdatenFile.AllowedChars = ""
        txtStammdatenFile.IsReadOnly = True
        txtStammdatenFile.Location = New Point(139, 63)
        txtStammdatenFile.MaxLength = 0
        txtStammdatenFile.Name = "txtStammdatenFile"
        txtStammdatenFile.SelectOnFocus = True
        txtStammdatenFile.Size = New Size(503, 21)
        txtStammdatenFile.TabIndex = 1
        txtStammdatenFile.Value = ""
        ' 
        ' chkClearDokumentsDataBase
        ' 
        chkClearDokumentsDataBase.AccessibleDescription = "Leert das in der Datenbank hinterlegte Verzeichnis für Bilder und Dokumente."
        chkClearDokumentsDataBase.AccessibleName = "Verzeichnis für Bilder- und Dokumente leeren (Datenbank-Parameter)"
        chkClearDokumentsDataBase.Location = New Point(26, 88)
        chkClearDokumentsDataBase.Name = "chkClearDokumentsDataBase"
        chkClearDokumentsDataBase.Properties.Caption = "Verzeichnis für Bilder- und Dokumente leeren (&Datenbank-Parameter)"
        chkClearDokumentsDataBase.Size = New Size(616, 20)
        chkClearDokumentsDataBase.StyleController = lcOptionen
        chkClearDokumentsDataBase.TabIndex = 2
        ' 
        ' chkClearDokuments
        ' 
        chkClearDokuments.AccessibleDescription = "Leert das aktuell eingestellte Verzeichnis für Bilder und Dokumente."
        chkClearDokuments.AccessibleName = "Verzeichnis für Bilder- und Dokumente leeren (aktuell definiertes Verzeichnis)"
        chkClearDokuments.Location = New Point(26, 113)
        chkClearDokuments.Name = "chkClearDokuments"
        chkClearDokuments.Properties.Caption = "Verzeichnis für Bilder- und Dokumente leeren (&aktuell definiertes Verzeichnis)"
        chkClearDokuments.Size = New Size(616, 20)
        chkClearDokuments.StyleController = lcOptionen
        chkClearDokuments.TabIndex = 3
        ' 
        ' chkUseUserFromDataBase
        ' 
        chkUseUserFromDataBase.AccessibleDescription = "Übernimmt die Benutzer der aktuell verbundenen Datenbank."
        chkUseUserFromDataBase.AccessibleName = "Benutzer aus aktueller Datenbank übernehmen"
        chkUseUserFromDataBase.Location = New Point(26, 138)
        chkUseUserFromDataBase.Name = "chkUseUserFromDataBase"
        chkUseUserFromDataBase.Properties.Caption = "&Benutzer aus aktueller Datenbank übernehmen"
        chkUseUserFromDataBase.Size = New Size(616, 20)
        chkUseUserFromDataBase.StyleController = lcOptionen
        chkUseUserFromDataBase.TabIndex = 4
        ' 
        ' chkUseUserSQLFromDataBase
        ' 
        chkUseUserSQLFromDataBase.AccessibleDescription = "Übernimmt die Benutzer-SQLs (gespeicherte SQL-Filter) der aktuell verbundenen Datenbank."
        chkUseUserSQLFromDataBase.AccessibleName = "Benutzer-SQLs aus aktueller Datenbank übernehmen"
        chkUseUserSQLFromDataBase.EditValue = True
        chkUseUserSQLFromDataBase.Location = New Point(26, 163)
        chkUseUserSQLFromDataBase.Name = "chkUseUserSQLFromDataBase"
        chkUseUserSQLFromDataBase.Properties.Caption = "Benutzer-S&QLs aus aktueller Datenbank übernehmen"
        chkUseUserSQLFromDataBase.Size = New Size(616, 20)
        chkUseUserSQLFromDataBase.StyleController = lcOptionen
        chkUseUserSQLFromDataBase.TabIndex = 5
        ' 
        ' chkUseUserQuerysFromDataBase
        ' 
        chkUseUserQuerysFromDataBase.AccessibleDescription = "Übernimmt die gespeicherten Abfragen des Abfragegenerators (tblUserQuerys) der aktuell verbundenen Datenbank."
        chkUseUserQuerysFromDataBase.AccessibleName = "Gespeicherte Abfragen des Abfragegenerators aus aktueller Datenbank übernehmen"
        chkUseUserQuerysFromDataBase.Location = New Point(26, 188)
        chkUseUserQuerysFromDataBase.Name = "chkUseUserQuerysFromDataBase"
        chkUseUserQuerysFromDataBase.Properties.Caption = "&Gespeicherte Abfragen des Abfragegenerators aus aktueller Datenbank übernehmen"
        chkUseUserQuerysFromDataBase.Size = New Size(616, 20)
        chkUseUserQuerysFromDataBase.StyleController = lcOptionen
        chkUseUserQuerysFromDataBase.TabIndex = 6
        ' 
        ' chkAktivateUserManagement
        ' 
        chkAktivateUserManagement.AccessibleDescription = "Schaltet die Benutzerverwaltung in der neuen Datenbank ein."
        chkAktivateUserManagement.AccessibleName = "Benutzerverwaltung aktivieren"
        chkAktivateUserManagement.Location = New Point(26, 213)
        chkAktivateUserManagement.Name = "chkAktivateUserManagement"
        chkAktivateUserManagement.Properties.Caption = "Benutzer&verwaltung aktivieren"
        chkAktivateUserManagement.Size = New Size(616, 20)
        chkAktivateUserManagement.StyleController = lcOptionen
        chkAktivateUserManagement.TabIndex = 7
        ' 
        ' rootOptionen
        ' 
        rootOptionen.GroupBordersVisible = False
        rootOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpOptionen})
        rootOptionen.Name = "rootOptionen"
        rootOptionen.Size = New Size(666, 353)
        rootOptionen.TextVisible = False
        ' 
        ' grpOptionen
        ' 
        grpOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemImportStammdaten, itemStammdatenFile, itemClearDokumentsDataBase, itemClearDokuments, itemUseUserFromDataBase, itemUseUserSQLFromDataBase, itemUseUserQuerysFromDataBase, itemAktivateUserManagement, leerOptionen})
        grpOptionen.Location = New Point(0, 0)
        grpOptionen.Name = "grpOptionen"
        grpOptionen.Size = New Size(646, 333)
        grpOptionen.Text = "Weitere Optionen"
        ' 
        ' itemImportStammdaten
        ' 
        itemImportStammdaten.Control = chkImportStammdatenFromFile
        itemImportStammdaten.Location = New Point(0, 0)
        itemImportStammdaten.MaxSize = New Size(0, 25)
        itemImportStammdaten.MinSize = New Size(54, 25)
        itemImportStammdaten.Name = "itemImportStammdaten"
        itemImportStammdaten.Size = New Size(622, 25)
        itemImportStammdaten.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemImportStammdaten.TextVisible = False
        ' 
        ' itemStammdatenFile
        ' 
        itemStammdatenFile.Control = txtStammdatenFile
        itemStammdatenFile.Location = New Point(0, 25)
        itemStammdatenFile.Padding = New DevExpress.XtraLayout.Utils.Padding(25, 2, 2, 2)
        itemStammdatenFile.MaxSize = New Size(0, 25)
        itemStammdatenFile.MinSize = New Size(54, 25)
        itemStammdatenFile.Name = "itemStammdatenFile"
        itemStammdatenFile.Size = New Size(622, 25)
        itemStammdatenFile.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemStammdatenFile.Text = "&Importdatei"
        ' 
        ' itemClearDokumentsDataBase
        ' 
        itemClearDokumentsDataBase.Control = chkClearDokumentsDataBase
        itemClearDokumentsDataBase.Location = New Point(0, 50)
        itemClearDokumentsDataBase.MaxSize = New Size(0, 25)
        itemClearDokumentsDataBase.MinSize = New Size(54, 25)
        itemClearDokumentsDataBase.Name = "itemClearDokumentsDataBase"
        itemClearDokumentsDataBase.Size = New Size(622, 25)
        itemClearDokumentsDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemClearDokumentsDataBase.TextVisible = False
        ' 
        ' itemClearDokuments
        ' 
        itemClearDokuments.Control = chkClearDokuments
        itemClearDokuments.Location = New Point(0, 75)
        itemClearDokuments.MaxSize = New Size(0, 25)
        itemClearDokuments.MinSize = New Size(54, 25)
        itemClearDokuments.Name = "itemClearDokuments"
        itemClearDokuments.Size = New Size(622, 25)
        itemClearDokuments.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemClearDokuments.TextVisible = False
        ' 
        ' itemUseUserFromDataBase
        ' 
        itemUseUserFromDataBase.Control = chkUseUserFromDataBase
        itemUseUserFromDataBase.Location = New Point(0, 100)
        itemUseUserFromDataBase.MaxSize = New Size(0, 25)
        itemUseUserFromDataBase.MinSize = New Size(54, 25)
        itemUseUserFromDataBase.Name = "itemUseUserFromDataBase"
        itemUseUserFromDataBase.Size = New Size(622, 25)
        itemUseUserFromDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUseUserFromDataBase.TextVisible = False
        ' 
        ' itemUseUserSQLFromDataBase
        ' 
        itemUseUserSQLFromDataBase.Control = chkUseUserSQLFromDataBase
        itemUseUserSQLFromDataBase.Location = New Point(0, 125)
        itemUseUserSQLFromDataBase.MaxSize = New Size(0, 25)
        itemUseUserSQLFromDataBase.MinSize = New Size(54, 25)
        itemUseUserSQLFromDataBase.Name = "itemUseUserSQLFromDataBase"
        itemUseUserSQLFromDataBase.Size = New Size(622, 25)
        itemUseUserSQLFromDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUseUserSQLFromDataBase.TextVisible = False
        ' 
        ' itemUseUserQuerysFromDataBase
        ' 
        itemUseUserQuerysFromDataBase.Control = chkUseUserQuerysFromDataBase
        itemUseUserQuerysFromDataBase.Location = New Point(0, 150)
        itemUseUserQuerysFromDataBase.MaxSize = New Size(0, 25)
        itemUseUserQuerysFromDataBase.MinSize = New Size(54, 25)
        itemUseUserQuerysFromDataBase.Name = "itemUseUserQuerysFromDataBase"
        itemUseUserQuerysFromDataBase.Size = New Size(622, 25)
        itemUseUserQuerysFromDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemUseUserQuerysFromDataBase.TextVisible = False
        ' 
        ' itemAktivateUserManagement
        ' 
        itemAktivateUserManagement.Control = chkAktivateUserManagement
        itemAktivateUserManagement.Location = New Point(0, 175)
        itemAktivateUserManagement.MaxSize = New Size(0, 25)
        itemAktivateUserManagement.MinSize = New Size(54, 25)
        itemAktivateUserManagement.Name = "itemAktivateUserManagement"
        itemAktivateUserManagement.Size = New Size(622, 25)
        itemAktivateUserManagement.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemAktivateUserManagement.TextVisible = False
        ' 
        ' leerOptionen
        ' 
        leerOptionen.AllowHotTrack = False
        leerOptionen.Location = New Point(0, 200)
        leerOptionen.Name = "leerOptionen"
        leerOptionen.Size = New Size(622, 108)
        ' 
        ' Page_Summary
        ' 
        Page_Summary.AllowNext = False
        Page_Summary.Controls.Add(lcSummary)
        Page_Summary.DescriptionText = "Prüfen Sie den Arbeitsumfang für das Initialisieren der Datenbanken."
        Page_Summary.Name = "Page_Summary"
        Page_Summary.Size = New Size(666, 353)
        Page_Summary.Text = "Arbeitsumfang prüfen"
        ' 
        ' lcSummary
        ' 
        lcSummary.Controls.Add(lstWorkItems)
        lcSummary.Controls.Add(cmdInitDataBase)
        lcSummary.Dock = DockStyle.Fill
        lcSummary.Location = New Point(0, 0)
        lcSummary.Name = "lcSummary"
        lcSummary.Root = rootSummary
        lcSummary.Size = New Size(666, 353)
        lcSummary.TabIndex = 0
        lcSummary.Text = "lcSummary"
        ' 
        ' lstWorkItems
        ' 
        lstWorkItems.AccessibleDescription = "Schritte, die beim Initialisieren ausgeführt werden."
        lstWorkItems.AccessibleName = "Arbeitsumfang"
        lstWorkItems.AccessibleRole = AccessibleRole.List
        lstWorkItems.Location = New Point(26, 38)
        lstWorkItems.Name = "lstWorkItems"
        lstWorkItems.Size = New Size(616, 264)
        lstWorkItems.StyleController = lcSummary
        lstWorkItems.TabIndex = 0
        ' 
        ' cmdInitDataBase
        ' 
        cmdInitDataBase.AccessibleDescription = "Startet das Initialisieren der gewählten Datenbanken."
        cmdInitDataBase.AccessibleName = "Datenbank initialisieren"
        cmdInitDataBase.Location = New Point(473, 306)
        cmdInitDataBase.Name = "cmdInitDataBase"
        cmdInitDataBase.Size = New Size(169, 25)
        cmdInitDataBase.StyleController = lcSummary
        cmdInitDataBase.TabIndex = 1
        cmdInitDataBase.Text = "Datenbank &initialisieren"
        ' 
        ' rootSummary
        ' 
        rootSummary.GroupBordersVisible = False
        rootSummary.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpSummary})
        rootSummary.Name = "rootSummary"
        rootSummary.Size = New Size(666, 353)
        rootSummary.TextVisible = False
        ' 
        ' grpSummary
        ' 
        grpSummary.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemWorkItems, leerSummary, itemInitDataBase})
        grpSummary.Location = New Point(0, 0)
        grpSummary.Name = "grpSummary"
        grpSummary.Size = New Size(646, 333)
        grpSummary.Text = "Arbeitsumfang"
        ' 
        ' itemWorkItems
        ' 
        itemWorkItems.Control = lstWorkItems
        itemWorkItems.Location = New Point(0, 0)
        itemWorkItems.Name = "itemWorkItems"
        itemWorkItems.Size = New Size(622, 279)
        itemWorkItems.TextVisible = False
        ' 
        ' itemInitDataBase
        ' 
        itemInitDataBase.Control = cmdInitDataBase
        itemInitDataBase.Location = New Point(447, 279)
        itemInitDataBase.MaxSize = New Size(175, 29)
        itemInitDataBase.MinSize = New Size(175, 29)
        itemInitDataBase.Name = "itemInitDataBase"
        itemInitDataBase.Size = New Size(175, 29)
        itemInitDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemInitDataBase.TextVisible = False
        ' 
        ' leerSummary
        ' 
        leerSummary.AllowHotTrack = False
        leerSummary.Location = New Point(0, 279)
        leerSummary.Name = "leerSummary"
        leerSummary.Size = New Size(447, 29)
        ' 
        ' Page_Result
        ' 
        Page_Result.Controls.Add(lcResult)
        Page_Result.DescriptionText = "MultiBaseCS Datenbanken initialisieren"
        Page_Result.Name = "Page_Result"
        Page_Result.Size = New Size(666, 353)
        Page_Result.Text = "Ergebnis"
        ' 
        ' lcResult
        ' 
        lcResult.Controls.Add(lstResults)
        lcResult.Controls.Add(Progress)
        lcResult.Controls.Add(ProgressMarquee)
        lcResult.Controls.Add(lblProgress)
        lcResult.Dock = DockStyle.Fill
        lcResult.Location = New Point(0, 0)
        lcResult.Name = "lcResult"
        lcResult.Root = rootResult
        lcResult.Size = New Size(666, 353)
        lcResult.TabIndex = 0
        lcResult.Text = "lcResult"
        ' 
        ' lstResults
        ' 
        lstResults.AccessibleDescription = "Meldungen des Initialisierens."
        lstResults.AccessibleName = "Ergebnis"
        lstResults.AccessibleRole = AccessibleRole.List
        lstResults.Location = New Point(26, 38)
        lstResults.Name = "lstResults"
        lstResults.Size = New Size(616, 241)
        lstResults.StyleController = lcResult
        lstResults.TabIndex = 0
        ' 
        ' Progress
        ' 
        Progress.AccessibleDescription = "Fortschritt des laufenden Schrittes."
        Progress.AccessibleName = "Fortschritt"
        Progress.Location = New Point(26, 283)
        Progress.Name = "Progress"
        Progress.Size = New Size(616, 18)
        Progress.StyleController = lcResult
        Progress.TabIndex = 1
        ' 
        ' ProgressMarquee
        ' 
        ProgressMarquee.AccessibleDescription = "Zeigt an, dass ein Schritt ohne bekannte Dauer läuft."
        ProgressMarquee.AccessibleName = "Fortschritt"
        ProgressMarquee.Location = New Point(26, 283)
        ProgressMarquee.Name = "ProgressMarquee"
        ProgressMarquee.Size = New Size(616, 18)
        ProgressMarquee.StyleController = lcResult
        ProgressMarquee.TabIndex = 2
        ' 
        ' lblProgress
        ' 
        lblProgress.AccessibleDescription = "Beschreibt den laufenden Schritt."
        lblProgress.AccessibleName = "Stand"
        lblProgress.Location = New Point(26, 305)
        lblProgress.Name = "lblProgress"
        lblProgress.Size = New Size(616, 13)
        lblProgress.StyleController = lcResult
        lblProgress.TabIndex = 3
        lblProgress.Text = ""
        ' 
        ' rootResult
        ' 
        rootResult.GroupBordersVisible = False
        rootResult.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {grpResult})
        rootResult.Name = "rootResult"
        rootResult.Size = New Size(666, 353)
        rootResult.TextVisible = False
        ' 
        ' grpResult
        ' 
        grpResult.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemResults, itemProgress, itemProgressMarquee, itemlblProgress})
        grpResult.Location = New Point(0, 0)
        grpResult.Name = "grpResult"
        grpResult.Size = New Size(646, 333)
        grpResult.Text = "Ergebnis"
        ' 
        ' itemResults
        ' 
        itemResults.Control = lstResults
        itemResults.Location = New Point(0, 0)
        itemResults.Name = "itemResults"
        itemResults.Size = New Size(622, 256)
        itemResults.TextVisible = False
        ' 
        ' itemProgress
        ' 
        itemProgress.Control = Progress
        itemProgress.Location = New Point(0, 256)
        itemProgress.MaxSize = New Size(0, 22)
        itemProgress.MinSize = New Size(54, 22)
        itemProgress.Name = "itemProgress"
        itemProgress.Size = New Size(622, 22)
        itemProgress.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemProgress.TextVisible = False
        ' 
        ' itemProgressMarquee
        ' 
        itemProgressMarquee.Control = ProgressMarquee
        itemProgressMarquee.Location = New Point(0, 278)
        itemProgressMarquee.MaxSize = New Size(0, 22)
        itemProgressMarquee.MinSize = New Size(54, 22)
        itemProgressMarquee.Name = "itemProgressMarquee"
        itemProgressMarquee.Size = New Size(622, 22)
        itemProgressMarquee.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemProgressMarquee.TextVisible = False
        itemProgressMarquee.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        ' 
        ' itemlblProgress
        ' 
        itemlblProgress.Control = lblProgress
        itemlblProgress.Location = New Point(0, 278)
        itemlblProgress.MaxSize = New Size(0, 30)
        itemlblProgress.MinSize = New Size(54, 30)
        itemlblProgress.Name = "itemlblProgress"
        itemlblProgress.Size = New Size(622, 30)
        itemlblProgress.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemlblProgress.TextVisible = False
        ' 
        ' frmAssiInitDataBase
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(700, 520)
        Controls.Add(WizardControl)
        IconOptions.ShowIcon = False
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAssiInitDataBase"
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "MultiBaseCS Datenbank initialisieren"
        CType(WizardControl, ComponentModel.ISupportInitialize).EndInit()
        WizardControl.ResumeLayout(False)
        Page_SelectDataBase.ResumeLayout(False)
        CType(lcSelectDataBase, ComponentModel.ISupportInitialize).EndInit()
        lcSelectDataBase.ResumeLayout(False)
        CType(lstDataBases, ComponentModel.ISupportInitialize).EndInit()
        CType(rootSelectDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(grpSelectDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDataBases, ComponentModel.ISupportInitialize).EndInit()
        Page_SummaryDB.ResumeLayout(False)
        CType(lcSummaryDB, ComponentModel.ISupportInitialize).EndInit()
        lcSummaryDB.ResumeLayout(False)
        CType(txtDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(GridGrouping, ComponentModel.ISupportInitialize).EndInit()
        CType(rootSummaryDB, ComponentModel.ISupportInitialize).EndInit()
        CType(grpSummaryDB, ComponentModel.ISupportInitialize).EndInit()
        CType(itemDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemGridGrouping, ComponentModel.ISupportInitialize).EndInit()
        Page_Optionen.ResumeLayout(False)
        CType(lcOptionen, ComponentModel.ISupportInitialize).EndInit()
        lcOptionen.ResumeLayout(False)
        CType(chkImportStammdatenFromFile.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtStammdatenFile, ComponentModel.ISupportInitialize).EndInit()
        CType(chkClearDokumentsDataBase.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkClearDokuments.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUseUserFromDataBase.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUseUserSQLFromDataBase.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkUseUserQuerysFromDataBase.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkAktivateUserManagement.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootOptionen, ComponentModel.ISupportInitialize).EndInit()
        CType(grpOptionen, ComponentModel.ISupportInitialize).EndInit()
        CType(itemImportStammdaten, ComponentModel.ISupportInitialize).EndInit()
        CType(itemStammdatenFile, ComponentModel.ISupportInitialize).EndInit()
        CType(itemClearDokumentsDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemClearDokuments, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseUserFromDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseUserSQLFromDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemUseUserQuerysFromDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(itemAktivateUserManagement, ComponentModel.ISupportInitialize).EndInit()
        CType(leerOptionen, ComponentModel.ISupportInitialize).EndInit()
        Page_Summary.ResumeLayout(False)
        CType(lcSummary, ComponentModel.ISupportInitialize).EndInit()
        lcSummary.ResumeLayout(False)
        CType(lstWorkItems, ComponentModel.ISupportInitialize).EndInit()
        CType(rootSummary, ComponentModel.ISupportInitialize).EndInit()
        CType(grpSummary, ComponentModel.ISupportInitialize).EndInit()
        CType(itemWorkItems, ComponentModel.ISupportInitialize).EndInit()
        CType(itemInitDataBase, ComponentModel.ISupportInitialize).EndInit()
        CType(leerSummary, ComponentModel.ISupportInitialize).EndInit()
        Page_Result.ResumeLayout(False)
        CType(lcResult, ComponentModel.ISupportInitialize).EndInit()
        lcResult.ResumeLayout(False)
        CType(lstResults, ComponentModel.ISupportInitialize).EndInit()
        CType(Progress.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(ProgressMarquee.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(rootResult, ComponentModel.ISupportInitialize).EndInit()
        CType(grpResult, ComponentModel.ISupportInitialize).EndInit()
        CType(itemResults, ComponentModel.ISupportInitialize).EndInit()
        CType(itemProgress, ComponentModel.ISupportInitialize).EndInit()
        CType(itemProgressMarquee, ComponentModel.ISupportInitialize).EndInit()
        CType(itemlblProgress, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
End Class
End Namespace
