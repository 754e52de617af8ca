Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctlErweiterungen
    Inherits ctlOptionsseite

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
        Me.LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        Me.chkShowEingabe = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowGruppenansicht = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowOrteUndGebiete = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowKarte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowWebTileKarte = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowBatBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowBirdBase = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowErweiterungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowFischkataster = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowMonitoringWolf = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowMonitoring = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowTaxaPflege = New DevExpress.XtraEditors.CheckEdit()
        Me.lblHinweisModule = New DevExpress.XtraEditors.LabelControl()
        Me.chkJahrAutomatisch = New DevExpress.XtraEditors.CheckEdit()
        Me.txtJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.lblHinweisBiber = New DevExpress.XtraEditors.LabelControl()
        Me.chkUseFFHBewertungTGs = New DevExpress.XtraEditors.CheckEdit()
        Me.txtFFHLRTMaxArtenForCheckboxes = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.chkSortAlphabetic = New DevExpress.XtraEditors.CheckEdit()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpModule = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemShowEingabe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowGruppenansicht = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowOrteUndGebiete = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowKarte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowWebTileKarte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowBatBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowBirdBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowErweiterungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowFischkataster = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowMonitoringWolf = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowMonitoring = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemShowTaxaPflege = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisModule = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpBiber = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemJahrAutomatisch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemJahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisBiber = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpFFH = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemUseFFHBewertungTGs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemFFHLRTMaxArten = New DevExpress.XtraLayout.LayoutControlItem()
        Me.grpWeitere = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemSortAlphabetic = New DevExpress.XtraLayout.LayoutControlItem()
        Me.spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowEingabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGruppenansicht.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowOrteUndGebiete.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowKarte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowWebTileKarte.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowBatBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowBirdBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowErweiterungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowFischkataster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowMonitoringWolf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowMonitoring.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTaxaPflege.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkJahrAutomatisch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseFFHBewertungTGs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortAlphabetic.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowEingabe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowGruppenansicht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowOrteUndGebiete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowWebTileKarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowBatBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowBirdBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowErweiterungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowFischkataster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowMonitoringWolf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowMonitoring, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShowTaxaPflege, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisModule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBiber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahrAutomatisch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisBiber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFFH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseFFHBewertungTGs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFFHLRTMaxArten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSortAlphabetic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutMain
        '
        Me.LayoutMain.Controls.Add(Me.chkShowEingabe)
        Me.LayoutMain.Controls.Add(Me.chkShowGruppenansicht)
        Me.LayoutMain.Controls.Add(Me.chkShowOrteUndGebiete)
        Me.LayoutMain.Controls.Add(Me.chkShowKarte)
        Me.LayoutMain.Controls.Add(Me.chkShowWebTileKarte)
        Me.LayoutMain.Controls.Add(Me.chkShowBatBase)
        Me.LayoutMain.Controls.Add(Me.chkShowBirdBase)
        Me.LayoutMain.Controls.Add(Me.chkShowErweiterungen)
        Me.LayoutMain.Controls.Add(Me.chkShowFischkataster)
        Me.LayoutMain.Controls.Add(Me.chkShowMonitoringWolf)
        Me.LayoutMain.Controls.Add(Me.chkShowMonitoring)
        Me.LayoutMain.Controls.Add(Me.chkShowTaxaPflege)
        Me.LayoutMain.Controls.Add(Me.lblHinweisModule)
        Me.LayoutMain.Controls.Add(Me.chkJahrAutomatisch)
        Me.LayoutMain.Controls.Add(Me.txtJahr)
        Me.LayoutMain.Controls.Add(Me.lblHinweisBiber)
        Me.LayoutMain.Controls.Add(Me.chkUseFFHBewertungTGs)
        Me.LayoutMain.Controls.Add(Me.txtFFHLRTMaxArtenForCheckboxes)
        Me.LayoutMain.Controls.Add(Me.chkSortAlphabetic)
        Me.LayoutMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutMain.Location = New System.Drawing.Point(0, 0)
        Me.LayoutMain.Name = "LayoutMain"
        Me.LayoutMain.Root = Me.Root
        Me.LayoutMain.Size = New System.Drawing.Size(560, 420)
        Me.LayoutMain.TabIndex = 0
        Me.LayoutMain.Text = "LayoutMain"
        '
        'chkShowEingabe
        '
        Me.chkShowEingabe.AccessibleDescription = "Zeigt das Modul Eingabe in der Modulauswahl."
        Me.chkShowEingabe.AccessibleName = "Eingabe"
        Me.chkShowEingabe.Location = New System.Drawing.Point(12, 35)
        Me.chkShowEingabe.Name = "chkShowEingabe"
        Me.chkShowEingabe.Properties.Caption = "&Eingabe"
        Me.chkShowEingabe.Size = New System.Drawing.Size(536, 20)
        Me.chkShowEingabe.StyleController = Me.LayoutMain
        Me.chkShowEingabe.TabIndex = 0
        '
        'chkShowGruppenansicht
        '
        Me.chkShowGruppenansicht.AccessibleDescription = "Zeigt das Modul Gruppenansicht in der Modulauswahl."
        Me.chkShowGruppenansicht.AccessibleName = "Gruppenansicht"
        Me.chkShowGruppenansicht.Location = New System.Drawing.Point(12, 59)
        Me.chkShowGruppenansicht.Name = "chkShowGruppenansicht"
        Me.chkShowGruppenansicht.Properties.Caption = "&Gruppenansicht"
        Me.chkShowGruppenansicht.Size = New System.Drawing.Size(536, 20)
        Me.chkShowGruppenansicht.StyleController = Me.LayoutMain
        Me.chkShowGruppenansicht.TabIndex = 1
        '
        'chkShowOrteUndGebiete
        '
        Me.chkShowOrteUndGebiete.AccessibleDescription = "Zeigt das Modul Orte und Gebiete in der Modulauswahl."
        Me.chkShowOrteUndGebiete.AccessibleName = "Orte und Gebiete"
        Me.chkShowOrteUndGebiete.Location = New System.Drawing.Point(12, 83)
        Me.chkShowOrteUndGebiete.Name = "chkShowOrteUndGebiete"
        Me.chkShowOrteUndGebiete.Properties.Caption = "&Orte und Gebiete"
        Me.chkShowOrteUndGebiete.Size = New System.Drawing.Size(536, 20)
        Me.chkShowOrteUndGebiete.StyleController = Me.LayoutMain
        Me.chkShowOrteUndGebiete.TabIndex = 2
        '
        'chkShowKarte
        '
        Me.chkShowKarte.AccessibleDescription = "Zeigt das Modul Karte in der Modulauswahl."
        Me.chkShowKarte.AccessibleName = "Karte"
        Me.chkShowKarte.Location = New System.Drawing.Point(12, 107)
        Me.chkShowKarte.Name = "chkShowKarte"
        Me.chkShowKarte.Properties.Caption = "&Karte"
        Me.chkShowKarte.Size = New System.Drawing.Size(536, 20)
        Me.chkShowKarte.StyleController = Me.LayoutMain
        Me.chkShowKarte.TabIndex = 3
        '
        'chkShowWebTileKarte
        '
        Me.chkShowWebTileKarte.AccessibleDescription = "Zeigt das Modul WebTile-Karte in der Modulauswahl."
        Me.chkShowWebTileKarte.AccessibleName = "WebTile-Karte"
        Me.chkShowWebTileKarte.Location = New System.Drawing.Point(12, 131)
        Me.chkShowWebTileKarte.Name = "chkShowWebTileKarte"
        Me.chkShowWebTileKarte.Properties.Caption = "&WebTile-Karte"
        Me.chkShowWebTileKarte.Size = New System.Drawing.Size(536, 20)
        Me.chkShowWebTileKarte.StyleController = Me.LayoutMain
        Me.chkShowWebTileKarte.TabIndex = 4
        '
        'chkShowBatBase
        '
        Me.chkShowBatBase.AccessibleDescription = "Zeigt das Modul BatBase in der Modulauswahl."
        Me.chkShowBatBase.AccessibleName = "BatBase"
        Me.chkShowBatBase.Location = New System.Drawing.Point(12, 155)
        Me.chkShowBatBase.Name = "chkShowBatBase"
        Me.chkShowBatBase.Properties.Caption = "&BatBase"
        Me.chkShowBatBase.Size = New System.Drawing.Size(536, 20)
        Me.chkShowBatBase.StyleController = Me.LayoutMain
        Me.chkShowBatBase.TabIndex = 5
        '
        'chkShowBirdBase
        '
        Me.chkShowBirdBase.AccessibleDescription = "Zeigt das Modul BirdBase in der Modulauswahl."
        Me.chkShowBirdBase.AccessibleName = "BirdBase"
        Me.chkShowBirdBase.Location = New System.Drawing.Point(12, 179)
        Me.chkShowBirdBase.Name = "chkShowBirdBase"
        Me.chkShowBirdBase.Properties.Caption = "Bir&dBase"
        Me.chkShowBirdBase.Size = New System.Drawing.Size(536, 20)
        Me.chkShowBirdBase.StyleController = Me.LayoutMain
        Me.chkShowBirdBase.TabIndex = 6
        '
        'chkShowErweiterungen
        '
        Me.chkShowErweiterungen.AccessibleDescription = "Zeigt das Modul Erweiterungen in der Modulauswahl."
        Me.chkShowErweiterungen.AccessibleName = "Erweiterungen"
        Me.chkShowErweiterungen.Location = New System.Drawing.Point(12, 203)
        Me.chkShowErweiterungen.Name = "chkShowErweiterungen"
        Me.chkShowErweiterungen.Properties.Caption = "Erwei&terungen"
        Me.chkShowErweiterungen.Size = New System.Drawing.Size(536, 20)
        Me.chkShowErweiterungen.StyleController = Me.LayoutMain
        Me.chkShowErweiterungen.TabIndex = 7
        '
        'chkShowFischkataster
        '
        Me.chkShowFischkataster.AccessibleDescription = "Zeigt das Modul Fischkataster in der Modulauswahl."
        Me.chkShowFischkataster.AccessibleName = "Fischkataster"
        Me.chkShowFischkataster.Location = New System.Drawing.Point(12, 227)
        Me.chkShowFischkataster.Name = "chkShowFischkataster"
        Me.chkShowFischkataster.Properties.Caption = "&Fischkataster"
        Me.chkShowFischkataster.Size = New System.Drawing.Size(536, 20)
        Me.chkShowFischkataster.StyleController = Me.LayoutMain
        Me.chkShowFischkataster.TabIndex = 8
        '
        'chkShowMonitoringWolf
        '
        Me.chkShowMonitoringWolf.AccessibleDescription = "Zeigt das Modul Monitoring Wolf in der Modulauswahl."
        Me.chkShowMonitoringWolf.AccessibleName = "Monitoring Wolf"
        Me.chkShowMonitoringWolf.Location = New System.Drawing.Point(12, 251)
        Me.chkShowMonitoringWolf.Name = "chkShowMonitoringWolf"
        Me.chkShowMonitoringWolf.Properties.Caption = "&Monitoring Wolf"
        Me.chkShowMonitoringWolf.Size = New System.Drawing.Size(536, 20)
        Me.chkShowMonitoringWolf.StyleController = Me.LayoutMain
        Me.chkShowMonitoringWolf.TabIndex = 9
        '
        'chkShowMonitoring
        '
        Me.chkShowMonitoring.AccessibleDescription = "Zeigt das Modul FFH-Monitoring in der Modulauswahl."
        Me.chkShowMonitoring.AccessibleName = "FFH-Monitoring"
        Me.chkShowMonitoring.Location = New System.Drawing.Point(12, 275)
        Me.chkShowMonitoring.Name = "chkShowMonitoring"
        Me.chkShowMonitoring.Properties.Caption = "FFH-Monito&ring"
        Me.chkShowMonitoring.Size = New System.Drawing.Size(536, 20)
        Me.chkShowMonitoring.StyleController = Me.LayoutMain
        Me.chkShowMonitoring.TabIndex = 10
        '
        'chkShowTaxaPflege
        '
        Me.chkShowTaxaPflege.AccessibleDescription = "Zeigt das Modul Referenzlistenpflege in der Modulauswahl."
        Me.chkShowTaxaPflege.AccessibleName = "Referenzlistenpflege"
        Me.chkShowTaxaPflege.Location = New System.Drawing.Point(12, 299)
        Me.chkShowTaxaPflege.Name = "chkShowTaxaPflege"
        Me.chkShowTaxaPflege.Properties.Caption = "Referen&zlistenpflege"
        Me.chkShowTaxaPflege.Size = New System.Drawing.Size(536, 20)
        Me.chkShowTaxaPflege.StyleController = Me.LayoutMain
        Me.chkShowTaxaPflege.TabIndex = 11
        '
        'lblHinweisModule
        '
        Me.lblHinweisModule.AccessibleDescription = "Weist darauf hin, dass Teile dieser Liste in der Home-Edition nicht verfügbar sin" &
    "d."
        Me.lblHinweisModule.AccessibleName = "Hinweis zur Home-Edition"
        Me.lblHinweisModule.Appearance.Options.UseTextOptions = True
        Me.lblHinweisModule.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisModule.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisModule.Location = New System.Drawing.Point(12, 323)
        Me.lblHinweisModule.Name = "lblHinweisModule"
        Me.lblHinweisModule.Size = New System.Drawing.Size(536, 13)
        Me.lblHinweisModule.StyleController = Me.LayoutMain
        Me.lblHinweisModule.TabIndex = 12
        Me.lblHinweisModule.Text = "Einige Optionen sind in der MultiBaseCS Home-Edition nicht verfügbar."
        '
        'chkJahrAutomatisch
        '
        Me.chkJahrAutomatisch.AccessibleDescription = "Füllt das Eingabefeld Jahr in der Erweiterung Biber selbsttätig."
        Me.chkJahrAutomatisch.AccessibleName = "Eingabefeld Jahr automatisch füllen"
        Me.chkJahrAutomatisch.Location = New System.Drawing.Point(12, 363)
        Me.chkJahrAutomatisch.Name = "chkJahrAutomatisch"
        Me.chkJahrAutomatisch.Properties.Caption = "Eingabefeld »Jahr« &automatisch füllen"
        Me.chkJahrAutomatisch.Size = New System.Drawing.Size(536, 20)
        Me.chkJahrAutomatisch.StyleController = Me.LayoutMain
        Me.chkJahrAutomatisch.TabIndex = 13
        '
        'txtJahr
        '
        Me.txtJahr.AccessibleDescription = "Das Jahr, mit dem das Eingabefeld der Erweiterung Biber gefüllt wird."
        Me.txtJahr.AccessibleName = "Jahr"
        Me.txtJahr.Location = New System.Drawing.Point(196, 389)
        Me.txtJahr.Name = "txtJahr"
        Me.txtJahr.Size = New System.Drawing.Size(352, 22)
        Me.txtJahr.TabIndex = 14
        '
        'lblHinweisBiber
        '
        Me.lblHinweisBiber.AccessibleDescription = "Weist darauf hin, dass diese Erweiterung in der Home-Edition nicht verfügbar ist."
        Me.lblHinweisBiber.AccessibleName = "Hinweis zur Home-Edition"
        Me.lblHinweisBiber.Appearance.Options.UseTextOptions = True
        Me.lblHinweisBiber.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisBiber.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisBiber.Location = New System.Drawing.Point(12, 415)
        Me.lblHinweisBiber.Name = "lblHinweisBiber"
        Me.lblHinweisBiber.Size = New System.Drawing.Size(536, 13)
        Me.lblHinweisBiber.StyleController = Me.LayoutMain
        Me.lblHinweisBiber.TabIndex = 15
        Me.lblHinweisBiber.Text = "Dieses Funktionsmerkmal ist in der MultiBaseCS Home-Edition nicht verfügbar."
        '
        'chkUseFFHBewertungTGs
        '
        Me.chkUseFFHBewertungTGs.AccessibleDescription = "Erlaubt es, Bewertungen im FFH-Monitoring auch je Teilgebiet zu erfassen."
        Me.chkUseFFHBewertungTGs.AccessibleName = "Bewertungen auch für Teilgebiete erfassen"
        Me.chkUseFFHBewertungTGs.Location = New System.Drawing.Point(12, 455)
        Me.chkUseFFHBewertungTGs.Name = "chkUseFFHBewertungTGs"
        Me.chkUseFFHBewertungTGs.Properties.Caption = "Bewertungen a&uch für Teilgebiete erfassen"
        Me.chkUseFFHBewertungTGs.Size = New System.Drawing.Size(536, 20)
        Me.chkUseFFHBewertungTGs.StyleController = Me.LayoutMain
        Me.chkUseFFHBewertungTGs.TabIndex = 16
        '
        'txtFFHLRTMaxArtenForCheckboxes
        '
        Me.txtFFHLRTMaxArtenForCheckboxes.AccessibleDescription = "Bis zu dieser Artenzahl wird die Artenauswahl als Kontrollkästchen angeboten, darü" &
    "ber als Liste."
        Me.txtFFHLRTMaxArtenForCheckboxes.AccessibleName = "Ankreuzfelder in der LRT-Artenauswahl bis zu dieser Artenzahl"
        Me.txtFFHLRTMaxArtenForCheckboxes.Location = New System.Drawing.Point(280, 481)
        Me.txtFFHLRTMaxArtenForCheckboxes.Name = "txtFFHLRTMaxArtenForCheckboxes"
        Me.txtFFHLRTMaxArtenForCheckboxes.Size = New System.Drawing.Size(268, 22)
        Me.txtFFHLRTMaxArtenForCheckboxes.TabIndex = 17
        '
        'chkSortAlphabetic
        '
        Me.chkSortAlphabetic.AccessibleDescription = "Sortiert die Orte in den Erweiterungen alphabetisch statt in der Reihenfolge der " &
    "Datenbank."
        Me.chkSortAlphabetic.AccessibleName = "Orte in Erweiterungen alphabetisch sortieren"
        Me.chkSortAlphabetic.Location = New System.Drawing.Point(12, 521)
        Me.chkSortAlphabetic.Name = "chkSortAlphabetic"
        Me.chkSortAlphabetic.Properties.Caption = "Orte in Erweiterungen alp&habetisch sortieren"
        Me.chkSortAlphabetic.Size = New System.Drawing.Size(536, 20)
        Me.chkSortAlphabetic.StyleController = Me.LayoutMain
        Me.chkSortAlphabetic.TabIndex = 18
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupBordersVisible = False
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpModule, Me.grpBiber, Me.grpFFH, Me.grpWeitere, Me.spaceRest})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(560, 420)
        Me.Root.TextVisible = False
        '
        'grpModule
        '
        Me.grpModule.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpModule.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShowEingabe, Me.itemShowGruppenansicht, Me.itemShowOrteUndGebiete, Me.itemShowKarte, Me.itemShowWebTileKarte, Me.itemShowBatBase, Me.itemShowBirdBase, Me.itemShowErweiterungen, Me.itemShowFischkataster, Me.itemShowMonitoringWolf, Me.itemShowMonitoring, Me.itemShowTaxaPflege, Me.itemHinweisModule})
        Me.grpModule.Location = New System.Drawing.Point(0, 0)
        Me.grpModule.Name = "grpModule"
        Me.grpModule.Size = New System.Drawing.Size(560, 328)
        Me.grpModule.Text = "Sichtbarkeit der Module und Erweiterungen"
        '
        'itemShowEingabe
        '
        Me.itemShowEingabe.Control = Me.chkShowEingabe
        Me.itemShowEingabe.Location = New System.Drawing.Point(0, 0)
        Me.itemShowEingabe.Name = "itemShowEingabe"
        Me.itemShowEingabe.Size = New System.Drawing.Size(540, 24)
        Me.itemShowEingabe.TextVisible = False
        '
        'itemShowGruppenansicht
        '
        Me.itemShowGruppenansicht.Control = Me.chkShowGruppenansicht
        Me.itemShowGruppenansicht.Location = New System.Drawing.Point(0, 24)
        Me.itemShowGruppenansicht.Name = "itemShowGruppenansicht"
        Me.itemShowGruppenansicht.Size = New System.Drawing.Size(540, 24)
        Me.itemShowGruppenansicht.TextVisible = False
        '
        'itemShowOrteUndGebiete
        '
        Me.itemShowOrteUndGebiete.Control = Me.chkShowOrteUndGebiete
        Me.itemShowOrteUndGebiete.Location = New System.Drawing.Point(0, 48)
        Me.itemShowOrteUndGebiete.Name = "itemShowOrteUndGebiete"
        Me.itemShowOrteUndGebiete.Size = New System.Drawing.Size(540, 24)
        Me.itemShowOrteUndGebiete.TextVisible = False
        '
        'itemShowKarte
        '
        Me.itemShowKarte.Control = Me.chkShowKarte
        Me.itemShowKarte.Location = New System.Drawing.Point(0, 72)
        Me.itemShowKarte.Name = "itemShowKarte"
        Me.itemShowKarte.Size = New System.Drawing.Size(540, 24)
        Me.itemShowKarte.TextVisible = False
        '
        'itemShowWebTileKarte
        '
        Me.itemShowWebTileKarte.Control = Me.chkShowWebTileKarte
        Me.itemShowWebTileKarte.Location = New System.Drawing.Point(0, 96)
        Me.itemShowWebTileKarte.Name = "itemShowWebTileKarte"
        Me.itemShowWebTileKarte.Size = New System.Drawing.Size(540, 24)
        Me.itemShowWebTileKarte.TextVisible = False
        '
        'itemShowBatBase
        '
        Me.itemShowBatBase.Control = Me.chkShowBatBase
        Me.itemShowBatBase.Location = New System.Drawing.Point(0, 120)
        Me.itemShowBatBase.Name = "itemShowBatBase"
        Me.itemShowBatBase.Size = New System.Drawing.Size(540, 24)
        Me.itemShowBatBase.TextVisible = False
        '
        'itemShowBirdBase
        '
        Me.itemShowBirdBase.Control = Me.chkShowBirdBase
        Me.itemShowBirdBase.Location = New System.Drawing.Point(0, 144)
        Me.itemShowBirdBase.Name = "itemShowBirdBase"
        Me.itemShowBirdBase.Size = New System.Drawing.Size(540, 24)
        Me.itemShowBirdBase.TextVisible = False
        '
        'itemShowErweiterungen
        '
        Me.itemShowErweiterungen.Control = Me.chkShowErweiterungen
        Me.itemShowErweiterungen.Location = New System.Drawing.Point(0, 168)
        Me.itemShowErweiterungen.Name = "itemShowErweiterungen"
        Me.itemShowErweiterungen.Size = New System.Drawing.Size(540, 24)
        Me.itemShowErweiterungen.TextVisible = False
        '
        'itemShowFischkataster
        '
        Me.itemShowFischkataster.Control = Me.chkShowFischkataster
        Me.itemShowFischkataster.Location = New System.Drawing.Point(0, 192)
        Me.itemShowFischkataster.Name = "itemShowFischkataster"
        Me.itemShowFischkataster.Size = New System.Drawing.Size(540, 24)
        Me.itemShowFischkataster.TextVisible = False
        '
        'itemShowMonitoringWolf
        '
        Me.itemShowMonitoringWolf.Control = Me.chkShowMonitoringWolf
        Me.itemShowMonitoringWolf.Location = New System.Drawing.Point(0, 216)
        Me.itemShowMonitoringWolf.Name = "itemShowMonitoringWolf"
        Me.itemShowMonitoringWolf.Size = New System.Drawing.Size(540, 24)
        Me.itemShowMonitoringWolf.TextVisible = False
        '
        'itemShowMonitoring
        '
        Me.itemShowMonitoring.Control = Me.chkShowMonitoring
        Me.itemShowMonitoring.Location = New System.Drawing.Point(0, 240)
        Me.itemShowMonitoring.Name = "itemShowMonitoring"
        Me.itemShowMonitoring.Size = New System.Drawing.Size(540, 24)
        Me.itemShowMonitoring.TextVisible = False
        '
        'itemShowTaxaPflege
        '
        Me.itemShowTaxaPflege.Control = Me.chkShowTaxaPflege
        Me.itemShowTaxaPflege.Location = New System.Drawing.Point(0, 264)
        Me.itemShowTaxaPflege.Name = "itemShowTaxaPflege"
        Me.itemShowTaxaPflege.Size = New System.Drawing.Size(540, 24)
        Me.itemShowTaxaPflege.TextVisible = False
        '
        'itemHinweisModule
        '
        Me.itemHinweisModule.Control = Me.lblHinweisModule
        Me.itemHinweisModule.Location = New System.Drawing.Point(0, 288)
        Me.itemHinweisModule.Name = "itemHinweisModule"
        Me.itemHinweisModule.Size = New System.Drawing.Size(540, 17)
        Me.itemHinweisModule.TextVisible = False
        '
        'grpBiber
        '
        Me.grpBiber.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpBiber.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemJahrAutomatisch, Me.itemJahr, Me.itemHinweisBiber})
        Me.grpBiber.Location = New System.Drawing.Point(0, 328)
        Me.grpBiber.Name = "grpBiber"
        Me.grpBiber.Size = New System.Drawing.Size(560, 92)
        Me.grpBiber.Text = "Erweiterung Biber"
        '
        'itemJahrAutomatisch
        '
        Me.itemJahrAutomatisch.Control = Me.chkJahrAutomatisch
        Me.itemJahrAutomatisch.Location = New System.Drawing.Point(0, 0)
        Me.itemJahrAutomatisch.Name = "itemJahrAutomatisch"
        Me.itemJahrAutomatisch.Size = New System.Drawing.Size(540, 26)
        Me.itemJahrAutomatisch.TextVisible = False
        '
        'itemJahr
        '
        Me.itemJahr.Control = Me.txtJahr
        Me.itemJahr.Location = New System.Drawing.Point(0, 26)
        Me.itemJahr.Name = "itemJahr"
        Me.itemJahr.Size = New System.Drawing.Size(540, 26)
        Me.itemJahr.Text = "&Jahr"
        '
        'itemHinweisBiber
        '
        Me.itemHinweisBiber.Control = Me.lblHinweisBiber
        Me.itemHinweisBiber.Location = New System.Drawing.Point(0, 52)
        Me.itemHinweisBiber.Name = "itemHinweisBiber"
        Me.itemHinweisBiber.Size = New System.Drawing.Size(540, 17)
        Me.itemHinweisBiber.TextVisible = False
        '
        'grpFFH
        '
        Me.grpFFH.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpFFH.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseFFHBewertungTGs, Me.itemFFHLRTMaxArten})
        Me.grpFFH.Location = New System.Drawing.Point(0, 420)
        Me.grpFFH.Name = "grpFFH"
        Me.grpFFH.Size = New System.Drawing.Size(560, 75)
        Me.grpFFH.Text = "FFH-Monitoring"
        '
        'itemUseFFHBewertungTGs
        '
        Me.itemUseFFHBewertungTGs.Control = Me.chkUseFFHBewertungTGs
        Me.itemUseFFHBewertungTGs.Location = New System.Drawing.Point(0, 0)
        Me.itemUseFFHBewertungTGs.Name = "itemUseFFHBewertungTGs"
        Me.itemUseFFHBewertungTGs.Size = New System.Drawing.Size(540, 26)
        Me.itemUseFFHBewertungTGs.TextVisible = False
        '
        'itemFFHLRTMaxArten
        '
        Me.itemFFHLRTMaxArten.Control = Me.txtFFHLRTMaxArtenForCheckboxes
        Me.itemFFHLRTMaxArten.Location = New System.Drawing.Point(0, 26)
        Me.itemFFHLRTMaxArten.Name = "itemFFHLRTMaxArten"
        Me.itemFFHLRTMaxArten.Size = New System.Drawing.Size(540, 26)
        Me.itemFFHLRTMaxArten.Text = "Ankreuzfelder in der LRT-Artenauswah&l bis"
        '
        'grpWeitere
        '
        Me.grpWeitere.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.grpWeitere.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemSortAlphabetic})
        Me.grpWeitere.Location = New System.Drawing.Point(0, 495)
        Me.grpWeitere.Name = "grpWeitere"
        Me.grpWeitere.Size = New System.Drawing.Size(560, 47)
        Me.grpWeitere.Text = "Weitere Optionen"
        '
        'itemSortAlphabetic
        '
        Me.itemSortAlphabetic.Control = Me.chkSortAlphabetic
        Me.itemSortAlphabetic.Location = New System.Drawing.Point(0, 0)
        Me.itemSortAlphabetic.Name = "itemSortAlphabetic"
        Me.itemSortAlphabetic.Size = New System.Drawing.Size(540, 24)
        Me.itemSortAlphabetic.TextVisible = False
        '
        'spaceRest
        '
        Me.spaceRest.AllowHotTrack = False
        Me.spaceRest.Location = New System.Drawing.Point(0, 542)
        Me.spaceRest.Name = "spaceRest"
        Me.spaceRest.Size = New System.Drawing.Size(560, 24)
        '
        'ctlErweiterungen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.LayoutMain)
        Me.Name = "ctlErweiterungen"
        Me.Size = New System.Drawing.Size(560, 420)
        CType(Me.LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutMain.ResumeLayout(False)
        CType(Me.chkShowEingabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGruppenansicht.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOrteUndGebiete.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowKarte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowWebTileKarte.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowBatBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowBirdBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowErweiterungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowFischkataster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowMonitoringWolf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowMonitoring.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTaxaPflege.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkJahrAutomatisch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseFFHBewertungTGs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortAlphabetic.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowEingabe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowGruppenansicht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowOrteUndGebiete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowKarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowWebTileKarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowBatBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowBirdBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowErweiterungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowFischkataster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowMonitoringWolf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowMonitoring, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShowTaxaPflege, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisModule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBiber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahrAutomatisch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweisBiber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFFH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseFFHBewertungTGs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFFHLRTMaxArten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWeitere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSortAlphabetic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkShowEingabe As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowGruppenansicht As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowOrteUndGebiete As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowKarte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowWebTileKarte As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowBatBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowBirdBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowErweiterungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowFischkataster As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowMonitoringWolf As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowMonitoring As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowTaxaPflege As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblHinweisModule As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkJahrAutomatisch As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtJahr As Standard.Controls.DevEx.EingabeText
    Friend WithEvents lblHinweisBiber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkUseFFHBewertungTGs As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtFFHLRTMaxArtenForCheckboxes As Standard.Controls.DevEx.EingabeText
    Friend WithEvents chkSortAlphabetic As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpModule As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShowEingabe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowGruppenansicht As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowOrteUndGebiete As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowKarte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowWebTileKarte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowBatBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowBirdBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowErweiterungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowFischkataster As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowMonitoringWolf As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowMonitoring As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShowTaxaPflege As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisModule As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpBiber As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemJahrAutomatisch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisBiber As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpFFH As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUseFFHBewertungTGs As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemFFHLRTMaxArten As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWeitere As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSortAlphabetic As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
