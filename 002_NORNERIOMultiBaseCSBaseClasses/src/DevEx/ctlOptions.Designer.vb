Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlOptions
    Inherits NORNERIO.MultiBaseCS.BaseClasses.DevEx.ctlOptionsseite

    'Control überschreibt den Löschvorgang der Komponentenliste zum Bereinigen von Ressourcen.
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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkSchreibschutz = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckUpdate = New DevExpress.XtraEditors.CheckEdit()
        Me.chkInfoBackup = New DevExpress.XtraEditors.CheckEdit()
        Me.cboBundesland = New NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland()
        Me.cboBiotoptyp = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtDeleteRows = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtWorkerItemsSplitterCount = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.lblHinweisWeitere = New DevExpress.XtraEditors.LabelControl()
        Me.cboAnzeigeArtenauswahl = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboArtenTypMin = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.cboArtenTypMax = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.chkIsShowTaxaSynonyme = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsShowTaxaUngueltig = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsUseListItemStyles = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsShowOnlyBundeslandArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkIsAlertBundeslandArten = New DevExpress.XtraEditors.CheckEdit()
        Me.chkLogForDaten = New DevExpress.XtraEditors.CheckEdit()
        Me.lblHinweisAenderung = New DevExpress.XtraEditors.LabelControl()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpStart = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSchreibschutz = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpUpdate = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemCheckUpdate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemInfoBackup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpWeitere = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBundesland = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemBiotop = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDeleteRows = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWorkerItems = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisWeitere = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpArten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemAnzeigeArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtentypMin = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemArtentypMax = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowTaxaSynonyme = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowTaxaUngueltig = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseListItemStyles = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowOnlyBundeslandArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemAlertBundeslandArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpAenderung = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemLogForDaten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisAenderung = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchreibschutz.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckUpdate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInfoBackup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsShowTaxaSynonyme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsShowTaxaUngueltig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsUseListItemStyles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsShowOnlyBundeslandArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsAlertBundeslandArten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLogForDaten.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSchreibschutz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemInfoBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDeleteRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWorkerItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisWeitere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAnzeigeArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtentypMin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemArtentypMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowTaxaSynonyme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowTaxaUngueltig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseListItemStyles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowOnlyBundeslandArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAlertBundeslandArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpAenderung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemLogForDaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisAenderung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkSchreibschutz)
        Me.LayoutMain.Controls.Add(Me.chkCheckUpdate)
        Me.LayoutMain.Controls.Add(Me.chkInfoBackup)
        Me.LayoutMain.Controls.Add(Me.cboBundesland)
        Me.LayoutMain.Controls.Add(Me.cboBiotoptyp)
        Me.LayoutMain.Controls.Add(Me.txtDeleteRows)
        Me.LayoutMain.Controls.Add(Me.txtWorkerItemsSplitterCount)
        Me.LayoutMain.Controls.Add(Me.lblHinweisWeitere)
        Me.LayoutMain.Controls.Add(Me.cboAnzeigeArtenauswahl)
        Me.LayoutMain.Controls.Add(Me.cboArtenTypMin)
        Me.LayoutMain.Controls.Add(Me.cboArtenTypMax)
        Me.LayoutMain.Controls.Add(Me.chkIsShowTaxaSynonyme)
        Me.LayoutMain.Controls.Add(Me.chkIsShowTaxaUngueltig)
        Me.LayoutMain.Controls.Add(Me.chkIsUseListItemStyles)
        Me.LayoutMain.Controls.Add(Me.chkIsShowOnlyBundeslandArten)
        Me.LayoutMain.Controls.Add(Me.chkIsAlertBundeslandArten)
        Me.LayoutMain.Controls.Add(Me.chkLogForDaten)
        Me.LayoutMain.Controls.Add(Me.lblHinweisAenderung)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkSchreibschutz
        '
        Me.chkSchreibschutz.AccessibleDescription = "Öffnet die Datenbank so, dass nichts geändert werden kann."
        Me.chkSchreibschutz.AccessibleName = "Datenbank mit Schreibschutz öffnen"
        Me.chkSchreibschutz.Location = New System.Drawing.Point(12, 35)
        Me.chkSchreibschutz.Name = "chkSchreibschutz"
        Me.chkSchreibschutz.Properties.Caption = "Datenbank mit &Schreibschutz öffnen"
        Me.chkSchreibschutz.Size = New System.Drawing.Size(536, 20)
        Me.chkSchreibschutz.StyleController = Me.LayoutMain
        Me.chkSchreibschutz.TabIndex = 0
        '
        'chkCheckUpdate
        '
        Me.chkCheckUpdate.AccessibleDescription = "Sucht beim Start nach einer neueren Programmfassung."
        Me.chkCheckUpdate.AccessibleName = "Automatische Updateprüfung"
        Me.chkCheckUpdate.Location = New System.Drawing.Point(12, 82)
        Me.chkCheckUpdate.Name = "chkCheckUpdate"
        Me.chkCheckUpdate.Properties.Caption = "Automatische &Updateprüfung"
        Me.chkCheckUpdate.Size = New System.Drawing.Size(536, 20)
        Me.chkCheckUpdate.StyleController = Me.LayoutMain
        Me.chkCheckUpdate.TabIndex = 1
        '
        'chkInfoBackup
        '
        Me.chkInfoBackup.AccessibleDescription = "Erinnert in regelmäßigen Abständen daran, die Datenbank zu sichern."
        Me.chkInfoBackup.AccessibleName = "Periodischer Hinweis zur Sicherung der Datenbank"
        Me.chkInfoBackup.Location = New System.Drawing.Point(12, 106)
        Me.chkInfoBackup.Name = "chkInfoBackup"
        Me.chkInfoBackup.Properties.Caption = "&Periodischer Hinweis zur Sicherung der Datenbank"
        Me.chkInfoBackup.Size = New System.Drawing.Size(536, 20)
        Me.chkInfoBackup.StyleController = Me.LayoutMain
        Me.chkInfoBackup.TabIndex = 2
        '
        'cboBundesland
        '
        Me.cboBundesland.AccessibleDescription = "Das Bundesland, das für diese Datenbank voreingestellt ist."
        Me.cboBundesland.AccessibleName = "Bundesland"
        Me.cboBundesland.IsLabelVisible = False
        Me.cboBundesland.Location = New System.Drawing.Point(276, 153)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Size = New System.Drawing.Size(272, 22)
        Me.cboBundesland.TabIndex = 3
        '
        'cboBiotoptyp
        '
        Me.cboBiotoptyp.AccessibleDescription = "Die Biotoptypenliste, die für diese Datenbank voreingestellt ist."
        Me.cboBiotoptyp.AccessibleName = "Biotoptypenliste"
        Me.cboBiotoptyp.Location = New System.Drawing.Point(276, 179)
        Me.cboBiotoptyp.Name = "cboBiotoptyp"
        Me.cboBiotoptyp.Size = New System.Drawing.Size(272, 22)
        Me.cboBiotoptyp.TabIndex = 4
        '
        'txtDeleteRows
        '
        Me.txtDeleteRows.AccessibleDescription = "Wie viele Datensätze das Löschen in einem Zug abarbeitet."
        Me.txtDeleteRows.AccessibleName = "Anzahl zu löschender Datensätze pro Batch"
        Me.txtDeleteRows.Location = New System.Drawing.Point(276, 231)
        Me.txtDeleteRows.Name = "txtDeleteRows"
        Me.txtDeleteRows.Size = New System.Drawing.Size(272, 22)
        Me.txtDeleteRows.TabIndex = 6
        '
        'txtWorkerItemsSplitterCount
        '
        Me.txtWorkerItemsSplitterCount.AccessibleDescription = "Wie viele Datensätze ein Arbeitspaket im Hintergrund höchstens umfasst."
        Me.txtWorkerItemsSplitterCount.AccessibleName = "Anzahl maximale Datensätze in Worker-Items"
        Me.txtWorkerItemsSplitterCount.Location = New System.Drawing.Point(276, 257)
        Me.txtWorkerItemsSplitterCount.Name = "txtWorkerItemsSplitterCount"
        Me.txtWorkerItemsSplitterCount.Size = New System.Drawing.Size(272, 22)
        Me.txtWorkerItemsSplitterCount.TabIndex = 7
        '
        'lblHinweisWeitere
        '
        Me.lblHinweisWeitere.AccessibleDescription = "Weist darauf hin, dass Teile dieser Optionen nur dem Administrator offenstehen."
        Me.lblHinweisWeitere.AccessibleName = "Hinweis zu eingeschränkten Optionen"
        Me.lblHinweisWeitere.Appearance.Options.UseTextOptions = True
        Me.lblHinweisWeitere.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisWeitere.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisWeitere.Location = New System.Drawing.Point(12, 283)
        Me.lblHinweisWeitere.Name = "lblHinweisWeitere"
        Me.lblHinweisWeitere.Size = New System.Drawing.Size(536, 13)
        Me.lblHinweisWeitere.StyleController = Me.LayoutMain
        Me.lblHinweisWeitere.TabIndex = 8
        Me.lblHinweisWeitere.Text = "Einige Optionen sind nur unter dem Admin-Login verfügbar."
        '
        'cboAnzeigeArtenauswahl
        '
        Me.cboAnzeigeArtenauswahl.AccessibleDescription = "Legt fest, in welcher Form Artnamen in der Auswahl erscheinen."
        Me.cboAnzeigeArtenauswahl.AccessibleName = "Anzeige Artenauswahl"
        Me.cboAnzeigeArtenauswahl.Location = New System.Drawing.Point(276, 323)
        Me.cboAnzeigeArtenauswahl.Name = "cboAnzeigeArtenauswahl"
        Me.cboAnzeigeArtenauswahl.Size = New System.Drawing.Size(272, 22)
        Me.cboAnzeigeArtenauswahl.TabIndex = 9
        '
        'cboArtenTypMin
        '
        Me.cboArtenTypMin.AccessibleDescription = "Die feinste Erfassungstiefe, die in der Artenauswahl angeboten wird."
        Me.cboArtenTypMin.AccessibleName = "Minimale Erfassungstiefe"
        Me.cboArtenTypMin.Location = New System.Drawing.Point(276, 349)
        Me.cboArtenTypMin.Name = "cboArtenTypMin"
        Me.cboArtenTypMin.Size = New System.Drawing.Size(272, 22)
        Me.cboArtenTypMin.TabIndex = 10
        '
        'cboArtenTypMax
        '
        Me.cboArtenTypMax.AccessibleDescription = "Die gröbste Erfassungstiefe, die in der Artenauswahl angeboten wird."
        Me.cboArtenTypMax.AccessibleName = "Maximale Erfassungstiefe"
        Me.cboArtenTypMax.Location = New System.Drawing.Point(276, 375)
        Me.cboArtenTypMax.Name = "cboArtenTypMax"
        Me.cboArtenTypMax.Size = New System.Drawing.Size(272, 22)
        Me.cboArtenTypMax.TabIndex = 11
        '
        'chkIsShowTaxaSynonyme
        '
        Me.chkIsShowTaxaSynonyme.AccessibleDescription = "Bietet in der Artenauswahl auch Synonyme an."
        Me.chkIsShowTaxaSynonyme.AccessibleName = "Synonyme bei der Erfassung von Arten anzeigen"
        Me.chkIsShowTaxaSynonyme.Location = New System.Drawing.Point(12, 401)
        Me.chkIsShowTaxaSynonyme.Name = "chkIsShowTaxaSynonyme"
        Me.chkIsShowTaxaSynonyme.Properties.Caption = "S&ynonyme bei der Erfassung von Arten anzeigen"
        Me.chkIsShowTaxaSynonyme.Size = New System.Drawing.Size(536, 20)
        Me.chkIsShowTaxaSynonyme.StyleController = Me.LayoutMain
        Me.chkIsShowTaxaSynonyme.TabIndex = 12
        '
        'chkIsShowTaxaUngueltig
        '
        Me.chkIsShowTaxaUngueltig.AccessibleDescription = "Bietet in der Artenauswahl auch nicht mehr gültige Taxa an."
        Me.chkIsShowTaxaUngueltig.AccessibleName = "Ungültige Taxa bei der Erfassung von Arten anzeigen"
        Me.chkIsShowTaxaUngueltig.Location = New System.Drawing.Point(12, 425)
        Me.chkIsShowTaxaUngueltig.Name = "chkIsShowTaxaUngueltig"
        Me.chkIsShowTaxaUngueltig.Properties.Caption = "Un&gültige Taxa bei der Erfassung von Arten anzeigen"
        Me.chkIsShowTaxaUngueltig.Size = New System.Drawing.Size(536, 20)
        Me.chkIsShowTaxaUngueltig.StyleController = Me.LayoutMain
        Me.chkIsShowTaxaUngueltig.TabIndex = 13
        '
        'chkIsUseListItemStyles
        '
        Me.chkIsUseListItemStyles.AccessibleDescription = "Hebt Synonyme und ungültige Taxa in der Artenauswahl farblich hervor."
        Me.chkIsUseListItemStyles.AccessibleName = "Synonyme und ungültige Taxa in Artenauswahl hervorheben"
        Me.chkIsUseListItemStyles.Location = New System.Drawing.Point(12, 449)
        Me.chkIsUseListItemStyles.Name = "chkIsUseListItemStyles"
        Me.chkIsUseListItemStyles.Properties.Caption = "Synonyme und ungültige Taxa in Artenauswahl &hervorheben"
        Me.chkIsUseListItemStyles.Size = New System.Drawing.Size(536, 20)
        Me.chkIsUseListItemStyles.StyleController = Me.LayoutMain
        Me.chkIsUseListItemStyles.TabIndex = 14
        '
        'chkIsShowOnlyBundeslandArten
        '
        Me.chkIsShowOnlyBundeslandArten.AccessibleDescription = "Zeigt in der Artenauswahl nur Arten, die im eingestellten Bundesland vorkommen."
        Me.chkIsShowOnlyBundeslandArten.AccessibleName = "Artenauswahlliste nach Bundeslandvorkommen einschränken"
        Me.chkIsShowOnlyBundeslandArten.Location = New System.Drawing.Point(12, 473)
        Me.chkIsShowOnlyBundeslandArten.Name = "chkIsShowOnlyBundeslandArten"
        Me.chkIsShowOnlyBundeslandArten.Properties.Caption = "Artenauswahlliste nach Bundesland&vorkommen einschränken"
        Me.chkIsShowOnlyBundeslandArten.Size = New System.Drawing.Size(536, 20)
        Me.chkIsShowOnlyBundeslandArten.StyleController = Me.LayoutMain
        Me.chkIsShowOnlyBundeslandArten.TabIndex = 15
        '
        'chkIsAlertBundeslandArten
        '
        Me.chkIsAlertBundeslandArten.AccessibleDescription = "Warnt, wenn eine Art gewählt wird, die im eingestellten Bundesland nicht vorkomm" &
    "t."
        Me.chkIsAlertBundeslandArten.AccessibleName = "Warnung bei Auswahl einer Art ohne Bundeslandvorkommen ausgeben"
        Me.chkIsAlertBundeslandArten.Location = New System.Drawing.Point(12, 497)
        Me.chkIsAlertBundeslandArten.Name = "chkIsAlertBundeslandArten"
        Me.chkIsAlertBundeslandArten.Properties.Caption = "&Warnung bei Auswahl einer Art ohne Bundeslandvorkommen ausgeben"
        Me.chkIsAlertBundeslandArten.Size = New System.Drawing.Size(536, 20)
        Me.chkIsAlertBundeslandArten.StyleController = Me.LayoutMain
        Me.chkIsAlertBundeslandArten.TabIndex = 16
        '
        'chkLogForDaten
        '
        Me.chkLogForDaten.AccessibleDescription = "Schreibt jede Änderung an Beobachtungsdaten in ein Protokoll."
        Me.chkLogForDaten.AccessibleName = "Änderungslog für Beobachtungsdaten speichern"
        Me.chkLogForDaten.Location = New System.Drawing.Point(12, 544)
        Me.chkLogForDaten.Name = "chkLogForDaten"
        Me.chkLogForDaten.Properties.Caption = "Änderungslog für Beoba&chtungsdaten speichern"
        Me.chkLogForDaten.Size = New System.Drawing.Size(536, 20)
        Me.chkLogForDaten.StyleController = Me.LayoutMain
        Me.chkLogForDaten.TabIndex = 17
        '
        'lblHinweisAenderung
        '
        Me.lblHinweisAenderung.AccessibleDescription = "Weist darauf hin, dass diese Option nur dem Administrator offensteht."
        Me.lblHinweisAenderung.AccessibleName = "Hinweis zur Änderungsverfolgung"
        Me.lblHinweisAenderung.Appearance.Options.UseTextOptions = True
        Me.lblHinweisAenderung.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisAenderung.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisAenderung.Location = New System.Drawing.Point(12, 570)
        Me.lblHinweisAenderung.Name = "lblHinweisAenderung"
        Me.lblHinweisAenderung.Size = New System.Drawing.Size(536, 13)
        Me.lblHinweisAenderung.StyleController = Me.LayoutMain
        Me.lblHinweisAenderung.TabIndex = 18
        Me.lblHinweisAenderung.Text = "Diese Option ist nur unter dem Admin-Login verfügbar."
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpStart, Me.grpUpdate, Me.grpWeitere, Me.grpArten, Me.grpAenderung, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpStart
        '
        Me.grpStart.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpStart.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSchreibschutz})
        Me.grpStart.Location = New System.Drawing.Point(0, 0)
        Me.grpStart.Name = "grpStart"
        Me.grpStart.Size = New System.Drawing.Size(560, 47)
        Me.grpStart.Text = "Startoptionen"
        '
        'itemSchreibschutz
        '
        Me.itemSchreibschutz.Control = Me.chkSchreibschutz
        Me.itemSchreibschutz.Location = New System.Drawing.Point(0, 0)
        Me.itemSchreibschutz.Name = "itemSchreibschutz"
        Me.itemSchreibschutz.Size = New System.Drawing.Size(540, 24)
        Me.itemSchreibschutz.TextVisible = False
        '
        'grpUpdate
        '
        Me.grpUpdate.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpUpdate.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemCheckUpdate, Me.itemInfoBackup})
        Me.grpUpdate.Location = New System.Drawing.Point(0, 47)
        Me.grpUpdate.Name = "grpUpdate"
        Me.grpUpdate.Size = New System.Drawing.Size(560, 71)
        Me.grpUpdate.Text = "Update- und Sicherungsfunktionen"
        '
        'itemCheckUpdate
        '
        Me.itemCheckUpdate.Control = Me.chkCheckUpdate
        Me.itemCheckUpdate.Location = New System.Drawing.Point(0, 0)
        Me.itemCheckUpdate.Name = "itemCheckUpdate"
        Me.itemCheckUpdate.Size = New System.Drawing.Size(540, 24)
        Me.itemCheckUpdate.TextVisible = False
        '
        'itemInfoBackup
        '
        Me.itemInfoBackup.Control = Me.chkInfoBackup
        Me.itemInfoBackup.Location = New System.Drawing.Point(0, 24)
        Me.itemInfoBackup.Name = "itemInfoBackup"
        Me.itemInfoBackup.Size = New System.Drawing.Size(540, 24)
        Me.itemInfoBackup.TextVisible = False
        '
        'grpWeitere
        '
        Me.grpWeitere.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpWeitere.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBundesland, Me.itemBiotop, Me.itemDeleteRows, Me.itemWorkerItems, Me.itemHinweisWeitere})
        Me.grpWeitere.Location = New System.Drawing.Point(0, 118)
        Me.grpWeitere.Name = "grpWeitere"
        Me.grpWeitere.Size = New System.Drawing.Size(560, 144)
        Me.grpWeitere.Text = "Weitere Programmoptionen"
        '
        'itemBundesland
        '
        Me.itemBundesland.Control = Me.cboBundesland
        Me.itemBundesland.Location = New System.Drawing.Point(0, 0)
        Me.itemBundesland.Name = "itemBundesland"
        Me.itemBundesland.Size = New System.Drawing.Size(540, 26)
        Me.itemBundesland.Text = "&Bundesland (Standard für diese Datenbank)"
        '
        'itemBiotop
        '
        Me.itemBiotop.Control = Me.cboBiotoptyp
        Me.itemBiotop.Location = New System.Drawing.Point(0, 26)
        Me.itemBiotop.Name = "itemBiotop"
        Me.itemBiotop.Size = New System.Drawing.Size(540, 26)
        Me.itemBiotop.Text = "B&iotoptypenliste (Standard für diese Datenbank)"
        '
        'itemDeleteRows
        '
        Me.itemDeleteRows.Control = Me.txtDeleteRows
        Me.itemDeleteRows.Location = New System.Drawing.Point(0, 52)
        Me.itemDeleteRows.Name = "itemDeleteRows"
        Me.itemDeleteRows.Size = New System.Drawing.Size(540, 26)
        Me.itemDeleteRows.Text = "Anzahl zu &löschender Datensätze pro Batch"
        '
        'itemWorkerItems
        '
        Me.itemWorkerItems.Control = Me.txtWorkerItemsSplitterCount
        Me.itemWorkerItems.Location = New System.Drawing.Point(0, 78)
        Me.itemWorkerItems.Name = "itemWorkerItems"
        Me.itemWorkerItems.Size = New System.Drawing.Size(540, 26)
        Me.itemWorkerItems.Text = "Anzahl &maximale Datensätze in Worker-Items"
        '
        'itemHinweisWeitere
        '
        Me.itemHinweisWeitere.Control = Me.lblHinweisWeitere
        Me.itemHinweisWeitere.Location = New System.Drawing.Point(0, 104)
        Me.itemHinweisWeitere.Name = "itemHinweisWeitere"
        Me.itemHinweisWeitere.Size = New System.Drawing.Size(540, 17)
        Me.itemHinweisWeitere.TextVisible = False
        '
        'grpArten
        '
        Me.grpArten.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpArten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAnzeigeArten, Me.itemArtentypMin, Me.itemArtentypMax, Me.itemShowTaxaSynonyme, Me.itemShowTaxaUngueltig, Me.itemUseListItemStyles, Me.itemShowOnlyBundeslandArten, Me.itemAlertBundeslandArten})
        Me.grpArten.Location = New System.Drawing.Point(0, 262)
        Me.grpArten.Name = "grpArten"
        Me.grpArten.Size = New System.Drawing.Size(560, 231)
        Me.grpArten.Text = "Optionen für die Artenauswahl"
        '
        'itemAnzeigeArten
        '
        Me.itemAnzeigeArten.Control = Me.cboAnzeigeArtenauswahl
        Me.itemAnzeigeArten.Location = New System.Drawing.Point(0, 0)
        Me.itemAnzeigeArten.Name = "itemAnzeigeArten"
        Me.itemAnzeigeArten.Size = New System.Drawing.Size(540, 26)
        Me.itemAnzeigeArten.Text = "&Anzeige Artenauswahl"
        '
        'itemArtentypMin
        '
        Me.itemArtentypMin.Control = Me.cboArtenTypMin
        Me.itemArtentypMin.Location = New System.Drawing.Point(0, 26)
        Me.itemArtentypMin.Name = "itemArtentypMin"
        Me.itemArtentypMin.Size = New System.Drawing.Size(540, 26)
        Me.itemArtentypMin.Text = "Mi&nimale Erfassungstiefe"
        '
        'itemArtentypMax
        '
        Me.itemArtentypMax.Control = Me.cboArtenTypMax
        Me.itemArtentypMax.Location = New System.Drawing.Point(0, 52)
        Me.itemArtentypMax.Name = "itemArtentypMax"
        Me.itemArtentypMax.Size = New System.Drawing.Size(540, 26)
        Me.itemArtentypMax.Text = "Ma&ximale Erfassungstiefe"
        '
        'itemShowTaxaSynonyme
        '
        Me.itemShowTaxaSynonyme.Control = Me.chkIsShowTaxaSynonyme
        Me.itemShowTaxaSynonyme.Location = New System.Drawing.Point(0, 78)
        Me.itemShowTaxaSynonyme.Name = "itemShowTaxaSynonyme"
        Me.itemShowTaxaSynonyme.Size = New System.Drawing.Size(540, 26)
        Me.itemShowTaxaSynonyme.TextVisible = False
        '
        'itemShowTaxaUngueltig
        '
        Me.itemShowTaxaUngueltig.Control = Me.chkIsShowTaxaUngueltig
        Me.itemShowTaxaUngueltig.Location = New System.Drawing.Point(0, 104)
        Me.itemShowTaxaUngueltig.Name = "itemShowTaxaUngueltig"
        Me.itemShowTaxaUngueltig.Size = New System.Drawing.Size(540, 26)
        Me.itemShowTaxaUngueltig.TextVisible = False
        '
        'itemUseListItemStyles
        '
        Me.itemUseListItemStyles.Control = Me.chkIsUseListItemStyles
        Me.itemUseListItemStyles.Location = New System.Drawing.Point(0, 130)
        Me.itemUseListItemStyles.Name = "itemUseListItemStyles"
        Me.itemUseListItemStyles.Size = New System.Drawing.Size(540, 26)
        Me.itemUseListItemStyles.TextVisible = False
        '
        'itemShowOnlyBundeslandArten
        '
        Me.itemShowOnlyBundeslandArten.Control = Me.chkIsShowOnlyBundeslandArten
        Me.itemShowOnlyBundeslandArten.Location = New System.Drawing.Point(0, 156)
        Me.itemShowOnlyBundeslandArten.Name = "itemShowOnlyBundeslandArten"
        Me.itemShowOnlyBundeslandArten.Size = New System.Drawing.Size(540, 26)
        Me.itemShowOnlyBundeslandArten.TextVisible = False
        '
        'itemAlertBundeslandArten
        '
        Me.itemAlertBundeslandArten.Control = Me.chkIsAlertBundeslandArten
        Me.itemAlertBundeslandArten.Location = New System.Drawing.Point(0, 182)
        Me.itemAlertBundeslandArten.Name = "itemAlertBundeslandArten"
        Me.itemAlertBundeslandArten.Size = New System.Drawing.Size(540, 26)
        Me.itemAlertBundeslandArten.TextVisible = False
        '
        'grpAenderung
        '
        Me.grpAenderung.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpAenderung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemLogForDaten, Me.itemHinweisAenderung})
        Me.grpAenderung.Location = New System.Drawing.Point(0, 493)
        Me.grpAenderung.Name = "grpAenderung"
        Me.grpAenderung.Size = New System.Drawing.Size(560, 64)
        Me.grpAenderung.Text = "Änderungsverfolgung"
        '
        'itemLogForDaten
        '
        Me.itemLogForDaten.Control = Me.chkLogForDaten
        Me.itemLogForDaten.Location = New System.Drawing.Point(0, 0)
        Me.itemLogForDaten.Name = "itemLogForDaten"
        Me.itemLogForDaten.Size = New System.Drawing.Size(540, 24)
        Me.itemLogForDaten.TextVisible = False
        '
        'itemHinweisAenderung
        '
        Me.itemHinweisAenderung.Control = Me.lblHinweisAenderung
        Me.itemHinweisAenderung.Location = New System.Drawing.Point(0, 24)
        Me.itemHinweisAenderung.Name = "itemHinweisAenderung"
        Me.itemHinweisAenderung.Size = New System.Drawing.Size(540, 17)
        Me.itemHinweisAenderung.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 557)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlOptions
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlOptions"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkSchreibschutz.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckUpdate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInfoBackup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsShowTaxaSynonyme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsShowTaxaUngueltig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsUseListItemStyles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsShowOnlyBundeslandArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsAlertBundeslandArten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLogForDaten.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSchreibschutz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemInfoBackup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundesland, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBiotop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDeleteRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWorkerItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisWeitere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAnzeigeArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtentypMin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemArtentypMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowTaxaSynonyme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowTaxaUngueltig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseListItemStyles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowOnlyBundeslandArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAlertBundeslandArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpAenderung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemLogForDaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisAenderung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkSchreibschutz As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckUpdate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkInfoBackup As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboBundesland As NORNERIO.Standard.GIS.Controls.DevEx.Combo_Bundesland
    Friend WithEvents cboBiotoptyp As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtDeleteRows As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtWorkerItemsSplitterCount As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents lblHinweisWeitere As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cboAnzeigeArtenauswahl As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboArtenTypMin As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboArtenTypMax As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents chkIsShowTaxaSynonyme As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIsShowTaxaUngueltig As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIsUseListItemStyles As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIsShowOnlyBundeslandArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkIsAlertBundeslandArten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkLogForDaten As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblHinweisAenderung As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpStart As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSchreibschutz As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpUpdate As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemCheckUpdate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemInfoBackup As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBundesland As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBiotop As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDeleteRows As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWorkerItems As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisWeitere As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpArten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAnzeigeArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtentypMin As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemArtentypMax As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowTaxaSynonyme As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowTaxaUngueltig As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseListItemStyles As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowOnlyBundeslandArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAlertBundeslandArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpAenderung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemLogForDaten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisAenderung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
