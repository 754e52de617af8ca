Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiAnalysisBatBase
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
        Me.components = New System.ComponentModel.Container
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx
        Me.Page_Type = New DevExpress.XtraWizard.WizardPage
        Me.lcType = New DevExpress.XtraLayout.LayoutControl
        Me.cboAuswertungType = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.rootType = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpType = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemAuswertungType = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerType = New DevExpress.XtraLayout.EmptySpaceItem
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit
        Me.chkBatBase_UseAllDataFromRingnummer = New DevExpress.XtraEditors.CheckEdit
        Me.chkBatBase_JoinWinter = New DevExpress.XtraEditors.CheckEdit
        Me.chkBatBase_ResultPercent = New DevExpress.XtraEditors.CheckEdit
        Me.chkBatBase_UseAnsprechberinger = New DevExpress.XtraEditors.CheckEdit
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpWeitereOptionen = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemUseAllDataFromRingnummer = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemJoinWinter = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemResultPercent = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemUseAnsprechberinger = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem
        Me.Page_DataFilter = New DevExpress.XtraWizard.WizardPage
        Me.lcDataFilter = New DevExpress.XtraLayout.LayoutControl
        Me.cboBeringung = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.cboWiederfund = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.cboBeringungZuWiederfund = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.cboZeitraumModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.txtWinterStart = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.txtWinterEnde = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.rootDataFilter = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpBeobachtung = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemBeringung = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemWiederfund = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemBeringungZuWiederfund = New DevExpress.XtraLayout.LayoutControlItem
        Me.grpWinterzeitraum = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemZeitraumModus = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemWinterStart = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemWinterEnde = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerDataFilter = New DevExpress.XtraLayout.EmptySpaceItem
        Me.Page_Zeitraeume = New DevExpress.XtraWizard.WizardPage
        Me.lcZeitraeume = New DevExpress.XtraLayout.LayoutControl
        Me.lstZeitraeume = New NORNERIO.Standard.Controls.DevEx.ListBoxEx
        Me.rootZeitraeume = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpZeitraeume = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemZeitraeumeListe = New DevExpress.XtraLayout.LayoutControlItem
        Me.Page_StartEndJahr = New DevExpress.XtraWizard.WizardPage
        Me.lcStartEndJahr = New DevExpress.XtraLayout.LayoutControl
        Me.txtStartJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.txtEndJahr = New NORNERIO.Standard.Controls.DevEx.EingabeText
        Me.rootStartEndJahr = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpStartEndJahr = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemStartJahr = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemEndJahr = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerStartEndJahr = New DevExpress.XtraLayout.EmptySpaceItem
        Me.Page_Bundeslaenderauswahl = New DevExpress.XtraWizard.WizardPage
        Me.lcBundeslaender = New DevExpress.XtraLayout.LayoutControl
        Me.lstBundeslaender = New DevExpress.XtraEditors.CheckedListBoxControl
        Me.rootBundeslaender = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpBundeslaender = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemBundeslaender = New DevExpress.XtraLayout.LayoutControlItem
        Me.Page_ShapeFile = New DevExpress.XtraWizard.WizardPage
        Me.lcShapeFile = New DevExpress.XtraLayout.LayoutControl
        Me.txtShapeFile = New NORNERIO.Standard.Controls.DevEx.EingabeTextButton
        Me.cboShapeField = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
        Me.lblShapeHinweis = New DevExpress.XtraEditors.LabelControl
        Me.rootShapeFile = New DevExpress.XtraLayout.LayoutControlGroup
        Me.grpShapeFile = New DevExpress.XtraLayout.LayoutControlGroup
        Me.itemShapeFile = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemShapeField = New DevExpress.XtraLayout.LayoutControlItem
        Me.itemShapeHinweis = New DevExpress.XtraLayout.LayoutControlItem
        Me.leerShapeFile = New DevExpress.XtraLayout.EmptySpaceItem
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Type.SuspendLayout()
        CType(Me.lcType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcType.SuspendLayout()
        CType(Me.cboAuswertungType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemAuswertungType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatBase_UseAllDataFromRingnummer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatBase_JoinWinter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatBase_ResultPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatBase_UseAnsprechberinger.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWeitereOptionen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseAllDataFromRingnummer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemJoinWinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemResultPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseAnsprechberinger, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_DataFilter.SuspendLayout()
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDataFilter.SuspendLayout()
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBeobachtung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpWinterzeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDataFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Zeitraeume.SuspendLayout()
        CType(Me.lcZeitraeume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcZeitraeume.SuspendLayout()
        CType(Me.rootZeitraeume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraeume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraeumeListe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_StartEndJahr.SuspendLayout()
        CType(Me.lcStartEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcStartEndJahr.SuspendLayout()
        CType(Me.txtStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootStartEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpStartEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerStartEndJahr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Bundeslaenderauswahl.SuspendLayout()
        CType(Me.lcBundeslaender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcBundeslaender.SuspendLayout()
        CType(Me.lstBundeslaender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootBundeslaender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpBundeslaender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBundeslaender, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ShapeFile.SuspendLayout()
        CType(Me.lcShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcShapeFile.SuspendLayout()
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemShapeHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerShapeFile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für die BatBase-Auswertung."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Type)
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_DataFilter)
        Me.WizardControl.Controls.Add(Me.Page_Zeitraeume)
        Me.WizardControl.Controls.Add(Me.Page_StartEndJahr)
        Me.WizardControl.Controls.Add(Me.Page_Bundeslaenderauswahl)
        Me.WizardControl.Controls.Add(Me.Page_ShapeFile)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FertigSelbstSteuern = True
        Me.WizardControl.HilfeSichtbar = True
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Type, Me.Page_Datasource, Me.Page_DataFilter, Me.Page_Zeitraeume, Me.Page_StartEndJahr, Me.Page_Bundeslaenderauswahl, Me.Page_ShapeFile})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Type
        '
        Me.Page_Type.Controls.Add(Me.lcType)
        Me.Page_Type.DescriptionText = "Wählen Sie hier den Typ für Ihre Auswertung aus."
        Me.Page_Type.Name = "Page_Type"
        Me.Page_Type.Size = New System.Drawing.Size(600, 281)
        Me.Page_Type.Text = "BatBase-Auswertung auswählen"
        '
        'lcType
        '
        Me.lcType.Controls.Add(Me.cboAuswertungType)
        Me.lcType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcType.Location = New System.Drawing.Point(0, 0)
        Me.lcType.Name = "lcType"
        Me.lcType.Root = Me.rootType
        Me.lcType.Size = New System.Drawing.Size(600, 281)
        Me.lcType.TabIndex = 0
        Me.lcType.Text = "lcType"
        '
        'cboAuswertungType
        '
        Me.cboAuswertungType.AccessibleDescription = "Art der Auswertung, die erstellt wird."
        Me.cboAuswertungType.AccessibleName = "Auswertungstyp"
        Me.cboAuswertungType.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboAuswertungType.Location = New System.Drawing.Point(115, 38)
        Me.cboAuswertungType.Name = "cboAuswertungType"
        Me.cboAuswertungType.SelectOnFocus = True
        Me.cboAuswertungType.Size = New System.Drawing.Size(459, 21)
        Me.cboAuswertungType.TabIndex = 0
        '
        'rootType
        '
        Me.rootType.GroupBordersVisible = False
        Me.rootType.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpType})
        Me.rootType.Name = "rootType"
        Me.rootType.Size = New System.Drawing.Size(600, 281)
        Me.rootType.TextVisible = False
        '
        'grpType
        '
        Me.grpType.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemAuswertungType, Me.leerType})
        Me.grpType.Location = New System.Drawing.Point(0, 0)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(580, 261)
        Me.grpType.Text = "Auswertungstyp auswählen"
        '
        'itemAuswertungType
        '
        Me.itemAuswertungType.Control = Me.cboAuswertungType
        Me.itemAuswertungType.Location = New System.Drawing.Point(0, 0)
        Me.itemAuswertungType.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemAuswertungType.MinSize = New System.Drawing.Size(54, 25)
        Me.itemAuswertungType.Name = "itemAuswertungType"
        Me.itemAuswertungType.Size = New System.Drawing.Size(556, 25)
        Me.itemAuswertungType.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemAuswertungType.Text = "&Auswertungstyp"
        '
        'leerType
        '
        Me.leerType.AllowHotTrack = False
        Me.leerType.Location = New System.Drawing.Point(0, 25)
        Me.leerType.Name = "leerType"
        Me.leerType.Size = New System.Drawing.Size(556, 196)
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie hier weitere Optionen fest."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(600, 281)
        Me.Page_Datasource.Text = "Datenquelle und Optionen"
        '
        'lcDatasource
        '
        Me.lcDatasource.Controls.Add(Me.optFilter)
        Me.lcDatasource.Controls.Add(Me.optDataBase)
        Me.lcDatasource.Controls.Add(Me.chkBatBase_UseAllDataFromRingnummer)
        Me.lcDatasource.Controls.Add(Me.chkBatBase_JoinWinter)
        Me.lcDatasource.Controls.Add(Me.chkBatBase_ResultPercent)
        Me.lcDatasource.Controls.Add(Me.chkBatBase_UseAnsprechberinger)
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
        Me.optFilter.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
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
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(548, 20)
        Me.optDataBase.StyleController = Me.lcDatasource
        Me.optDataBase.TabIndex = 1
        '
        'chkBatBase_UseAllDataFromRingnummer
        '
        Me.chkBatBase_UseAllDataFromRingnummer.AccessibleDescription = "Bezieht alle Daten ein, die zu einer Ringnummer vorliegen."
        Me.chkBatBase_UseAllDataFromRingnummer.AccessibleName = "Alle Daten einer Ringnummer verwenden"
        Me.chkBatBase_UseAllDataFromRingnummer.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBatBase_UseAllDataFromRingnummer.Location = New System.Drawing.Point(26, 118)
        Me.chkBatBase_UseAllDataFromRingnummer.Name = "chkBatBase_UseAllDataFromRingnummer"
        Me.chkBatBase_UseAllDataFromRingnummer.Properties.Caption = "Jeweils alle vorhandenen Daten für eine &Ringnummer verwenden"
        Me.chkBatBase_UseAllDataFromRingnummer.Size = New System.Drawing.Size(548, 20)
        Me.chkBatBase_UseAllDataFromRingnummer.StyleController = Me.lcDatasource
        Me.chkBatBase_UseAllDataFromRingnummer.TabIndex = 2
        '
        'chkBatBase_JoinWinter
        '
        Me.chkBatBase_JoinWinter.AccessibleDescription = "Fasst die beiden Kalenderjahre eines Winterhalbjahres zusammen."
        Me.chkBatBase_JoinWinter.AccessibleName = "Winterhalbjahre zusammenhalten"
        Me.chkBatBase_JoinWinter.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBatBase_JoinWinter.Location = New System.Drawing.Point(26, 143)
        Me.chkBatBase_JoinWinter.Name = "chkBatBase_JoinWinter"
        Me.chkBatBase_JoinWinter.Properties.Caption = "&Winterhalbjahre zusammenhalten"
        Me.chkBatBase_JoinWinter.Size = New System.Drawing.Size(548, 20)
        Me.chkBatBase_JoinWinter.StyleController = Me.lcDatasource
        Me.chkBatBase_JoinWinter.TabIndex = 3
        '
        'chkBatBase_ResultPercent
        '
        Me.chkBatBase_ResultPercent.AccessibleDescription = "Gibt die Ergebnisse als Prozentwerte aus."
        Me.chkBatBase_ResultPercent.AccessibleName = "Prozentuale Werte ausgeben"
        Me.chkBatBase_ResultPercent.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBatBase_ResultPercent.Location = New System.Drawing.Point(26, 168)
        Me.chkBatBase_ResultPercent.Name = "chkBatBase_ResultPercent"
        Me.chkBatBase_ResultPercent.Properties.Caption = "&Prozentuale Werte ausgeben"
        Me.chkBatBase_ResultPercent.Size = New System.Drawing.Size(548, 20)
        Me.chkBatBase_ResultPercent.StyleController = Me.lcDatasource
        Me.chkBatBase_ResultPercent.TabIndex = 4
        '
        'chkBatBase_UseAnsprechberinger
        '
        Me.chkBatBase_UseAnsprechberinger.AccessibleDescription = "Verwendet den Ansprechberinger statt des Beringers."
        Me.chkBatBase_UseAnsprechberinger.AccessibleName = "Ansprechberinger verwenden"
        Me.chkBatBase_UseAnsprechberinger.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkBatBase_UseAnsprechberinger.Location = New System.Drawing.Point(26, 193)
        Me.chkBatBase_UseAnsprechberinger.Name = "chkBatBase_UseAnsprechberinger"
        Me.chkBatBase_UseAnsprechberinger.Properties.Caption = "&Ansprechberinger anstatt Beringer verwenden"
        Me.chkBatBase_UseAnsprechberinger.Size = New System.Drawing.Size(548, 20)
        Me.chkBatBase_UseAnsprechberinger.StyleController = Me.lcDatasource
        Me.chkBatBase_UseAnsprechberinger.TabIndex = 5
        '
        'rootDatasource
        '
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle, Me.grpWeitereOptionen})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(600, 281)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(580, 80)
        Me.grpDatenquelle.Text = "Datenquelle"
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
        'grpWeitereOptionen
        '
        Me.grpWeitereOptionen.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemUseAllDataFromRingnummer, Me.itemJoinWinter, Me.itemResultPercent, Me.itemUseAnsprechberinger, Me.leerDatasource})
        Me.grpWeitereOptionen.Location = New System.Drawing.Point(0, 80)
        Me.grpWeitereOptionen.Name = "grpWeitereOptionen"
        Me.grpWeitereOptionen.Size = New System.Drawing.Size(580, 181)
        Me.grpWeitereOptionen.Text = "Weitere Optionen"
        '
        'itemUseAllDataFromRingnummer
        '
        Me.itemUseAllDataFromRingnummer.Control = Me.chkBatBase_UseAllDataFromRingnummer
        Me.itemUseAllDataFromRingnummer.Location = New System.Drawing.Point(0, 0)
        Me.itemUseAllDataFromRingnummer.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseAllDataFromRingnummer.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseAllDataFromRingnummer.Name = "itemUseAllDataFromRingnummer"
        Me.itemUseAllDataFromRingnummer.Size = New System.Drawing.Size(556, 25)
        Me.itemUseAllDataFromRingnummer.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseAllDataFromRingnummer.TextVisible = False
        '
        'itemJoinWinter
        '
        Me.itemJoinWinter.Control = Me.chkBatBase_JoinWinter
        Me.itemJoinWinter.Location = New System.Drawing.Point(0, 25)
        Me.itemJoinWinter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemJoinWinter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemJoinWinter.Name = "itemJoinWinter"
        Me.itemJoinWinter.Size = New System.Drawing.Size(556, 25)
        Me.itemJoinWinter.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemJoinWinter.TextVisible = False
        '
        'itemResultPercent
        '
        Me.itemResultPercent.Control = Me.chkBatBase_ResultPercent
        Me.itemResultPercent.Location = New System.Drawing.Point(0, 50)
        Me.itemResultPercent.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemResultPercent.MinSize = New System.Drawing.Size(54, 25)
        Me.itemResultPercent.Name = "itemResultPercent"
        Me.itemResultPercent.Size = New System.Drawing.Size(556, 25)
        Me.itemResultPercent.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemResultPercent.TextVisible = False
        '
        'itemUseAnsprechberinger
        '
        Me.itemUseAnsprechberinger.Control = Me.chkBatBase_UseAnsprechberinger
        Me.itemUseAnsprechberinger.Location = New System.Drawing.Point(0, 75)
        Me.itemUseAnsprechberinger.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseAnsprechberinger.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseAnsprechberinger.Name = "itemUseAnsprechberinger"
        Me.itemUseAnsprechberinger.Size = New System.Drawing.Size(556, 25)
        Me.itemUseAnsprechberinger.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseAnsprechberinger.TextVisible = False
        '
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 100)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(556, 41)
        '
        'Page_DataFilter
        '
        Me.Page_DataFilter.Controls.Add(Me.lcDataFilter)
        Me.Page_DataFilter.DescriptionText = "Wählen Sie hier aus, welche Beobachtungen für die Auswertung berücksichtigt werd" & _
            "en sollen."
        Me.Page_DataFilter.Name = "Page_DataFilter"
        Me.Page_DataFilter.Size = New System.Drawing.Size(600, 281)
        Me.Page_DataFilter.Text = "Datenfilter auswählen"
        '
        'lcDataFilter
        '
        Me.lcDataFilter.Controls.Add(Me.cboBeringung)
        Me.lcDataFilter.Controls.Add(Me.cboWiederfund)
        Me.lcDataFilter.Controls.Add(Me.cboBeringungZuWiederfund)
        Me.lcDataFilter.Controls.Add(Me.cboZeitraumModus)
        Me.lcDataFilter.Controls.Add(Me.txtWinterStart)
        Me.lcDataFilter.Controls.Add(Me.txtWinterEnde)
        Me.lcDataFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDataFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcDataFilter.Name = "lcDataFilter"
        Me.lcDataFilter.Root = Me.rootDataFilter
        Me.lcDataFilter.Size = New System.Drawing.Size(600, 281)
        Me.lcDataFilter.TabIndex = 0
        Me.lcDataFilter.Text = "lcDataFilter"
        '
        'cboBeringung
        '
        Me.cboBeringung.AccessibleDescription = "Legt fest, welche Beringungen einbezogen werden."
        Me.cboBeringung.AccessibleName = "Beringungen"
        Me.cboBeringung.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBeringung.Location = New System.Drawing.Point(163, 38)
        Me.cboBeringung.Name = "cboBeringung"
        Me.cboBeringung.SelectOnFocus = True
        Me.cboBeringung.Size = New System.Drawing.Size(411, 21)
        Me.cboBeringung.TabIndex = 0
        '
        'cboWiederfund
        '
        Me.cboWiederfund.AccessibleDescription = "Legt fest, welche Wiederfunde einbezogen werden."
        Me.cboWiederfund.AccessibleName = "Wiederfunde"
        Me.cboWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboWiederfund.Location = New System.Drawing.Point(163, 63)
        Me.cboWiederfund.Name = "cboWiederfund"
        Me.cboWiederfund.SelectOnFocus = True
        Me.cboWiederfund.Size = New System.Drawing.Size(411, 21)
        Me.cboWiederfund.TabIndex = 1
        '
        'cboBeringungZuWiederfund
        '
        Me.cboBeringungZuWiederfund.AccessibleDescription = "Legt fest, wie Beringung und Wiederfund zeitlich zueinander stehen müssen."
        Me.cboBeringungZuWiederfund.AccessibleName = "Beringung zu Wiederfund"
        Me.cboBeringungZuWiederfund.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboBeringungZuWiederfund.Location = New System.Drawing.Point(163, 88)
        Me.cboBeringungZuWiederfund.Name = "cboBeringungZuWiederfund"
        Me.cboBeringungZuWiederfund.SelectOnFocus = True
        Me.cboBeringungZuWiederfund.Size = New System.Drawing.Size(411, 21)
        Me.cboBeringungZuWiederfund.TabIndex = 2
        '
        'cboZeitraumModus
        '
        Me.cboZeitraumModus.AccessibleDescription = "Legt fest, wie der Winterzeitraum bestimmt wird."
        Me.cboZeitraumModus.AccessibleName = "Modus des Winterzeitraums"
        Me.cboZeitraumModus.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboZeitraumModus.Location = New System.Drawing.Point(163, 143)
        Me.cboZeitraumModus.Name = "cboZeitraumModus"
        Me.cboZeitraumModus.SelectOnFocus = True
        Me.cboZeitraumModus.Size = New System.Drawing.Size(411, 21)
        Me.cboZeitraumModus.TabIndex = 3
        '
        'txtWinterStart
        '
        Me.txtWinterStart.AccessibleDescription = "Beginn des Winterquartiers als Tag und Monat."
        Me.txtWinterStart.AccessibleName = "Winterquartier Start"
        Me.txtWinterStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterStart.AllowedChars = "0123456789."
        Me.txtWinterStart.Location = New System.Drawing.Point(163, 168)
        Me.txtWinterStart.MaxLength = 0
        Me.txtWinterStart.Name = "txtWinterStart"
        Me.txtWinterStart.SelectOnFocus = True
        Me.txtWinterStart.Size = New System.Drawing.Size(411, 21)
        Me.txtWinterStart.TabIndex = 4
        Me.txtWinterStart.Value = ""
        '
        'txtWinterEnde
        '
        Me.txtWinterEnde.AccessibleDescription = "Ende des Winterquartiers als Tag und Monat."
        Me.txtWinterEnde.AccessibleName = "Winterquartier Ende"
        Me.txtWinterEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtWinterEnde.AllowedChars = "0123456789."
        Me.txtWinterEnde.Location = New System.Drawing.Point(163, 193)
        Me.txtWinterEnde.MaxLength = 0
        Me.txtWinterEnde.Name = "txtWinterEnde"
        Me.txtWinterEnde.SelectOnFocus = True
        Me.txtWinterEnde.Size = New System.Drawing.Size(411, 21)
        Me.txtWinterEnde.TabIndex = 5
        Me.txtWinterEnde.Value = ""
        '
        'rootDataFilter
        '
        Me.rootDataFilter.GroupBordersVisible = False
        Me.rootDataFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBeobachtung, Me.grpWinterzeitraum})
        Me.rootDataFilter.Name = "rootDataFilter"
        Me.rootDataFilter.Size = New System.Drawing.Size(600, 281)
        Me.rootDataFilter.TextVisible = False
        '
        'grpBeobachtung
        '
        Me.grpBeobachtung.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeringung, Me.itemWiederfund, Me.itemBeringungZuWiederfund})
        Me.grpBeobachtung.Location = New System.Drawing.Point(0, 0)
        Me.grpBeobachtung.Name = "grpBeobachtung"
        Me.grpBeobachtung.Size = New System.Drawing.Size(580, 105)
        Me.grpBeobachtung.Text = "Zeitraum der Beobachtung"
        '
        'itemBeringung
        '
        Me.itemBeringung.Control = Me.cboBeringung
        Me.itemBeringung.Location = New System.Drawing.Point(0, 0)
        Me.itemBeringung.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeringung.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeringung.Name = "itemBeringung"
        Me.itemBeringung.Size = New System.Drawing.Size(556, 25)
        Me.itemBeringung.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeringung.Text = "&Beringungen"
        '
        'itemWiederfund
        '
        Me.itemWiederfund.Control = Me.cboWiederfund
        Me.itemWiederfund.Location = New System.Drawing.Point(0, 25)
        Me.itemWiederfund.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWiederfund.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWiederfund.Name = "itemWiederfund"
        Me.itemWiederfund.Size = New System.Drawing.Size(556, 25)
        Me.itemWiederfund.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWiederfund.Text = "&Wiederfunde"
        '
        'itemBeringungZuWiederfund
        '
        Me.itemBeringungZuWiederfund.Control = Me.cboBeringungZuWiederfund
        Me.itemBeringungZuWiederfund.Location = New System.Drawing.Point(0, 50)
        Me.itemBeringungZuWiederfund.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBeringungZuWiederfund.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBeringungZuWiederfund.Name = "itemBeringungZuWiederfund"
        Me.itemBeringungZuWiederfund.Size = New System.Drawing.Size(556, 25)
        Me.itemBeringungZuWiederfund.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBeringungZuWiederfund.Text = "Beringung &zu Wiederfund"
        '
        'grpWinterzeitraum
        '
        Me.grpWinterzeitraum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZeitraumModus, Me.itemWinterStart, Me.itemWinterEnde, Me.leerDataFilter})
        Me.grpWinterzeitraum.Location = New System.Drawing.Point(0, 105)
        Me.grpWinterzeitraum.Name = "grpWinterzeitraum"
        Me.grpWinterzeitraum.Size = New System.Drawing.Size(580, 156)
        Me.grpWinterzeitraum.Text = "Zeitraum des Winterquartieres für Arten festlegen"
        '
        'itemZeitraumModus
        '
        Me.itemZeitraumModus.Control = Me.cboZeitraumModus
        Me.itemZeitraumModus.Location = New System.Drawing.Point(0, 0)
        Me.itemZeitraumModus.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumModus.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumModus.Name = "itemZeitraumModus"
        Me.itemZeitraumModus.Size = New System.Drawing.Size(556, 25)
        Me.itemZeitraumModus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumModus.Text = "&Modus"
        '
        'itemWinterStart
        '
        Me.itemWinterStart.Control = Me.txtWinterStart
        Me.itemWinterStart.Location = New System.Drawing.Point(0, 25)
        Me.itemWinterStart.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWinterStart.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWinterStart.Name = "itemWinterStart"
        Me.itemWinterStart.Size = New System.Drawing.Size(556, 25)
        Me.itemWinterStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWinterStart.Text = "Winterquartier &Start"
        '
        'itemWinterEnde
        '
        Me.itemWinterEnde.Control = Me.txtWinterEnde
        Me.itemWinterEnde.Location = New System.Drawing.Point(0, 50)
        Me.itemWinterEnde.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWinterEnde.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWinterEnde.Name = "itemWinterEnde"
        Me.itemWinterEnde.Size = New System.Drawing.Size(556, 25)
        Me.itemWinterEnde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWinterEnde.Text = "Winterquartier &Ende"
        '
        'leerDataFilter
        '
        Me.leerDataFilter.AllowHotTrack = False
        Me.leerDataFilter.Location = New System.Drawing.Point(0, 75)
        Me.leerDataFilter.Name = "leerDataFilter"
        Me.leerDataFilter.Size = New System.Drawing.Size(556, 41)
        '
        'Page_Zeitraeume
        '
        Me.Page_Zeitraeume.Controls.Add(Me.lcZeitraeume)
        Me.Page_Zeitraeume.DescriptionText = "Hier können Sie die Zeiträume für die Auswertung festlegen."
        Me.Page_Zeitraeume.Name = "Page_Zeitraeume"
        Me.Page_Zeitraeume.Size = New System.Drawing.Size(600, 281)
        Me.Page_Zeitraeume.Text = "Zeiträume"
        '
        'lcZeitraeume
        '
        Me.lcZeitraeume.Controls.Add(Me.lstZeitraeume)
        Me.lcZeitraeume.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcZeitraeume.Location = New System.Drawing.Point(0, 0)
        Me.lcZeitraeume.Name = "lcZeitraeume"
        Me.lcZeitraeume.Root = Me.rootZeitraeume
        Me.lcZeitraeume.Size = New System.Drawing.Size(600, 281)
        Me.lcZeitraeume.TabIndex = 0
        Me.lcZeitraeume.Text = "lcZeitraeume"
        '
        'lstZeitraeume
        '
        Me.lstZeitraeume.AccessibleDescription = "Zeiträume, für die die Auswertung erstellt wird."
        Me.lstZeitraeume.AccessibleName = "Zeiträume"
        Me.lstZeitraeume.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstZeitraeume.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstZeitraeume.Location = New System.Drawing.Point(26, 68)
        Me.lstZeitraeume.Name = "lstZeitraeume"
        Me.lstZeitraeume.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstZeitraeume.Size = New System.Drawing.Size(548, 341)
        Me.lstZeitraeume.TabIndex = 3
        '
        'rootZeitraeume
        '
        Me.rootZeitraeume.GroupBordersVisible = False
        Me.rootZeitraeume.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZeitraeume})
        Me.rootZeitraeume.Name = "rootZeitraeume"
        Me.rootZeitraeume.Size = New System.Drawing.Size(600, 281)
        Me.rootZeitraeume.TextVisible = False
        '
        'grpZeitraeume
        '
        Me.grpZeitraeume.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZeitraeumeListe})
        Me.grpZeitraeume.Location = New System.Drawing.Point(0, 0)
        Me.grpZeitraeume.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpZeitraeume.Name = "grpZeitraeume"
        Me.grpZeitraeume.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpZeitraeume.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpZeitraeume.Size = New System.Drawing.Size(580, 261)
        Me.grpZeitraeume.Text = "Festgelegte Zeiträume"
        '
        'itemZeitraeumeListe
        '
        Me.itemZeitraeumeListe.Control = Me.lstZeitraeume
        Me.itemZeitraeumeListe.Location = New System.Drawing.Point(0, 0)
        Me.itemZeitraeumeListe.Name = "itemZeitraeumeListe"
        Me.itemZeitraeumeListe.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemZeitraeumeListe.Size = New System.Drawing.Size(556, 191)
        Me.itemZeitraeumeListe.TextVisible = False
        '
        'Page_StartEndJahr
        '
        Me.Page_StartEndJahr.Controls.Add(Me.lcStartEndJahr)
        Me.Page_StartEndJahr.DescriptionText = "Hier können Sie das Start- und Endjahr für die Auswertung festlegen."
        Me.Page_StartEndJahr.Name = "Page_StartEndJahr"
        Me.Page_StartEndJahr.Size = New System.Drawing.Size(600, 281)
        Me.Page_StartEndJahr.Text = "Start- und Endjahr"
        '
        'lcStartEndJahr
        '
        Me.lcStartEndJahr.Controls.Add(Me.txtStartJahr)
        Me.lcStartEndJahr.Controls.Add(Me.txtEndJahr)
        Me.lcStartEndJahr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcStartEndJahr.Location = New System.Drawing.Point(0, 0)
        Me.lcStartEndJahr.Name = "lcStartEndJahr"
        Me.lcStartEndJahr.Root = Me.rootStartEndJahr
        Me.lcStartEndJahr.Size = New System.Drawing.Size(600, 281)
        Me.lcStartEndJahr.TabIndex = 0
        Me.lcStartEndJahr.Text = "lcStartEndJahr"
        '
        'txtStartJahr
        '
        Me.txtStartJahr.AccessibleDescription = "Erstes Jahr, das ausgewertet wird."
        Me.txtStartJahr.AccessibleName = "Start-Jahr"
        Me.txtStartJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtStartJahr.AllowedChars = "0123456789"
        Me.txtStartJahr.Location = New System.Drawing.Point(84, 38)
        Me.txtStartJahr.MaxLength = 4
        Me.txtStartJahr.Name = "txtStartJahr"
        Me.txtStartJahr.SelectOnFocus = True
        Me.txtStartJahr.Size = New System.Drawing.Size(490, 21)
        Me.txtStartJahr.TabIndex = 0
        Me.txtStartJahr.Value = ""
        '
        'txtEndJahr
        '
        Me.txtEndJahr.AccessibleDescription = "Letztes Jahr, das ausgewertet wird."
        Me.txtEndJahr.AccessibleName = "End-Jahr"
        Me.txtEndJahr.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtEndJahr.AllowedChars = "0123456789"
        Me.txtEndJahr.Location = New System.Drawing.Point(84, 63)
        Me.txtEndJahr.MaxLength = 4
        Me.txtEndJahr.Name = "txtEndJahr"
        Me.txtEndJahr.SelectOnFocus = True
        Me.txtEndJahr.Size = New System.Drawing.Size(490, 21)
        Me.txtEndJahr.TabIndex = 1
        Me.txtEndJahr.Value = ""
        '
        'rootStartEndJahr
        '
        Me.rootStartEndJahr.GroupBordersVisible = False
        Me.rootStartEndJahr.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpStartEndJahr})
        Me.rootStartEndJahr.Name = "rootStartEndJahr"
        Me.rootStartEndJahr.Size = New System.Drawing.Size(600, 281)
        Me.rootStartEndJahr.TextVisible = False
        '
        'grpStartEndJahr
        '
        Me.grpStartEndJahr.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemStartJahr, Me.itemEndJahr, Me.leerStartEndJahr})
        Me.grpStartEndJahr.Location = New System.Drawing.Point(0, 0)
        Me.grpStartEndJahr.Name = "grpStartEndJahr"
        Me.grpStartEndJahr.Size = New System.Drawing.Size(580, 261)
        Me.grpStartEndJahr.Text = "Auswertungszeitraum"
        '
        'itemStartJahr
        '
        Me.itemStartJahr.Control = Me.txtStartJahr
        Me.itemStartJahr.Location = New System.Drawing.Point(0, 0)
        Me.itemStartJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStartJahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStartJahr.Name = "itemStartJahr"
        Me.itemStartJahr.Size = New System.Drawing.Size(556, 25)
        Me.itemStartJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStartJahr.Text = "&Startjahr"
        '
        'itemEndJahr
        '
        Me.itemEndJahr.Control = Me.txtEndJahr
        Me.itemEndJahr.Location = New System.Drawing.Point(0, 25)
        Me.itemEndJahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemEndJahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemEndJahr.Name = "itemEndJahr"
        Me.itemEndJahr.Size = New System.Drawing.Size(556, 25)
        Me.itemEndJahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemEndJahr.Text = "&Endjahr"
        '
        'leerStartEndJahr
        '
        Me.leerStartEndJahr.AllowHotTrack = False
        Me.leerStartEndJahr.Location = New System.Drawing.Point(0, 50)
        Me.leerStartEndJahr.Name = "leerStartEndJahr"
        Me.leerStartEndJahr.Size = New System.Drawing.Size(556, 171)
        '
        'Page_Bundeslaenderauswahl
        '
        Me.Page_Bundeslaenderauswahl.Controls.Add(Me.lcBundeslaender)
        Me.Page_Bundeslaenderauswahl.DescriptionText = "Wählen Sie hier die Bundesländer für Ihre Auswertung aus."
        Me.Page_Bundeslaenderauswahl.Name = "Page_Bundeslaenderauswahl"
        Me.Page_Bundeslaenderauswahl.Size = New System.Drawing.Size(600, 281)
        Me.Page_Bundeslaenderauswahl.Text = "Bundeslandauswahl"
        '
        'lcBundeslaender
        '
        Me.lcBundeslaender.Controls.Add(Me.lstBundeslaender)
        Me.lcBundeslaender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcBundeslaender.Location = New System.Drawing.Point(0, 0)
        Me.lcBundeslaender.Name = "lcBundeslaender"
        Me.lcBundeslaender.Root = Me.rootBundeslaender
        Me.lcBundeslaender.Size = New System.Drawing.Size(600, 281)
        Me.lcBundeslaender.TabIndex = 0
        Me.lcBundeslaender.Text = "lcBundeslaender"
        '
        'lstBundeslaender
        '
        Me.lstBundeslaender.AccessibleDescription = "Bundesländer, die in die Auswertung eingehen."
        Me.lstBundeslaender.AccessibleName = "Bundesländer"
        Me.lstBundeslaender.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstBundeslaender.CheckOnClick = True
        Me.lstBundeslaender.Location = New System.Drawing.Point(26, 38)
        Me.lstBundeslaender.Name = "lstBundeslaender"
        Me.lstBundeslaender.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.lstBundeslaender.Size = New System.Drawing.Size(548, 371)
        Me.lstBundeslaender.StyleController = Me.lcBundeslaender
        Me.lstBundeslaender.TabIndex = 0
        '
        'rootBundeslaender
        '
        Me.rootBundeslaender.GroupBordersVisible = False
        Me.rootBundeslaender.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpBundeslaender})
        Me.rootBundeslaender.Name = "rootBundeslaender"
        Me.rootBundeslaender.Size = New System.Drawing.Size(600, 281)
        Me.rootBundeslaender.TextVisible = False
        '
        'grpBundeslaender
        '
        Me.grpBundeslaender.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBundeslaender})
        Me.grpBundeslaender.Location = New System.Drawing.Point(0, 0)
        Me.grpBundeslaender.Name = "grpBundeslaender"
        Me.grpBundeslaender.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpBundeslaender.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.grpBundeslaender.Size = New System.Drawing.Size(580, 261)
        Me.grpBundeslaender.Text = "Bundesländer"
        '
        'itemBundeslaender
        '
        Me.itemBundeslaender.Control = Me.lstBundeslaender
        Me.itemBundeslaender.Location = New System.Drawing.Point(0, 0)
        Me.itemBundeslaender.Name = "itemBundeslaender"
        Me.itemBundeslaender.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemBundeslaender.Size = New System.Drawing.Size(556, 221)
        Me.itemBundeslaender.TextVisible = False
        '
        'Page_ShapeFile
        '
        Me.Page_ShapeFile.Controls.Add(Me.lcShapeFile)
        Me.Page_ShapeFile.DescriptionText = "Hier können Sie eine Shape-Datei zur räumlichen Zuordnung der Beobachtungen für " & _
            "die Auswertung auswählen."
        Me.Page_ShapeFile.Name = "Page_ShapeFile"
        Me.Page_ShapeFile.Size = New System.Drawing.Size(600, 281)
        Me.Page_ShapeFile.Text = "Shape-Datei auswählen"
        '
        'lcShapeFile
        '
        Me.lcShapeFile.Controls.Add(Me.txtShapeFile)
        Me.lcShapeFile.Controls.Add(Me.cboShapeField)
        Me.lcShapeFile.Controls.Add(Me.lblShapeHinweis)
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
        Me.txtShapeFile.AccessibleDescription = "Polygon-Shape-Datei, über die die Beobachtungen räumlich zugeordnet werden."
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
        'cboShapeField
        '
        Me.cboShapeField.AccessibleDescription = "Feld der Shape-Datei, das die Region benennt."
        Me.cboShapeField.AccessibleName = "Region-Shape-Feld"
        Me.cboShapeField.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboShapeField.Location = New System.Drawing.Point(141, 63)
        Me.cboShapeField.Name = "cboShapeField"
        Me.cboShapeField.SelectOnFocus = True
        Me.cboShapeField.Size = New System.Drawing.Size(433, 21)
        Me.cboShapeField.TabIndex = 1
        '
        'lblShapeHinweis
        '
        Me.lblShapeHinweis.AccessibleDescription = "Meldet das Referenzsystem der Shape-Datei oder warum sie nicht verwendbar ist."
        Me.lblShapeHinweis.AccessibleName = "Hinweis zur Shape-Datei"
        Me.lblShapeHinweis.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblShapeHinweis.Location = New System.Drawing.Point(26, 88)
        Me.lblShapeHinweis.Name = "lblShapeHinweis"
        Me.lblShapeHinweis.Size = New System.Drawing.Size(548, 13)
        Me.lblShapeHinweis.StyleController = Me.lcShapeFile
        Me.lblShapeHinweis.TabIndex = 2
        Me.lblShapeHinweis.Text = ""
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
        Me.grpShapeFile.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemShapeFile, Me.itemShapeField, Me.itemShapeHinweis, Me.leerShapeFile})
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
        'itemShapeField
        '
        Me.itemShapeField.Control = Me.cboShapeField
        Me.itemShapeField.Location = New System.Drawing.Point(0, 25)
        Me.itemShapeField.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemShapeField.MinSize = New System.Drawing.Size(54, 25)
        Me.itemShapeField.Name = "itemShapeField"
        Me.itemShapeField.Size = New System.Drawing.Size(556, 25)
        Me.itemShapeField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeField.Text = "Region-Shape-&Feld"
        '
        'itemShapeHinweis
        '
        Me.itemShapeHinweis.Control = Me.lblShapeHinweis
        Me.itemShapeHinweis.Location = New System.Drawing.Point(0, 50)
        Me.itemShapeHinweis.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemShapeHinweis.MinSize = New System.Drawing.Size(54, 17)
        Me.itemShapeHinweis.Name = "itemShapeHinweis"
        Me.itemShapeHinweis.Size = New System.Drawing.Size(556, 17)
        Me.itemShapeHinweis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemShapeHinweis.TextVisible = False
        '
        'leerShapeFile
        '
        Me.leerShapeFile.AllowHotTrack = False
        Me.leerShapeFile.Location = New System.Drawing.Point(0, 67)
        Me.leerShapeFile.Name = "leerShapeFile"
        Me.leerShapeFile.Size = New System.Drawing.Size(556, 154)
        '
        'frmAssiAnalysisBatBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiAnalysisBatBase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BatBase-Auswertung"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Type.ResumeLayout(False)
        CType(Me.lcType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcType.ResumeLayout(False)
        CType(Me.cboAuswertungType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemAuswertungType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatBase_UseAllDataFromRingnummer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatBase_JoinWinter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatBase_ResultPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatBase_UseAnsprechberinger.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWeitereOptionen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseAllDataFromRingnummer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemJoinWinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemResultPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseAnsprechberinger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_DataFilter.ResumeLayout(False)
        CType(Me.lcDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDataFilter.ResumeLayout(False)
        CType(Me.cboBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBeobachtung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeringungZuWiederfund, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpWinterzeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWinterEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDataFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Zeitraeume.ResumeLayout(False)
        CType(Me.lcZeitraeume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcZeitraeume.ResumeLayout(False)
        CType(Me.rootZeitraeume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraeume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraeumeListe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_StartEndJahr.ResumeLayout(False)
        CType(Me.lcStartEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcStartEndJahr.ResumeLayout(False)
        CType(Me.txtStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootStartEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpStartEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStartJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerStartEndJahr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Bundeslaenderauswahl.ResumeLayout(False)
        CType(Me.lcBundeslaender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcBundeslaender.ResumeLayout(False)
        CType(Me.lstBundeslaender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootBundeslaender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpBundeslaender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBundeslaender, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ShapeFile.ResumeLayout(False)
        CType(Me.lcShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcShapeFile.ResumeLayout(False)
        CType(Me.txtShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeField, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemShapeHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerShapeFile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Type As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcType As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboAuswertungType As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents rootType As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpType As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemAuswertungType As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerType As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatasource As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBatBase_UseAllDataFromRingnummer As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBatBase_JoinWinter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBatBase_ResultPercent As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkBatBase_UseAnsprechberinger As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWeitereOptionen As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemUseAllDataFromRingnummer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemJoinWinter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemResultPercent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseAnsprechberinger As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatasource As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_DataFilter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDataFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents cboBeringung As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboWiederfund As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboBeringungZuWiederfund As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboZeitraumModus As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtWinterStart As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtWinterEnde As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootDataFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBeobachtung As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeringung As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWiederfund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBeringungZuWiederfund As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpWinterzeitraum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZeitraumModus As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWinterStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWinterEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDataFilter As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Zeitraeume As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZeitraeume As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstZeitraeume As NORNERIO.Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents rootZeitraeume As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZeitraeume As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZeitraeumeListe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_StartEndJahr As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcStartEndJahr As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtStartJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtEndJahr As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents rootStartEndJahr As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpStartEndJahr As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemStartJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemEndJahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerStartEndJahr As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Bundeslaenderauswahl As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcBundeslaender As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstBundeslaender As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents rootBundeslaender As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpBundeslaender As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBundeslaender As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_ShapeFile As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcShapeFile As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtShapeFile As NORNERIO.Standard.Controls.DevEx.EingabeTextButton
    Friend WithEvents cboShapeField As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents lblShapeHinweis As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootShapeFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpShapeFile As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemShapeFile As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeField As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemShapeHinweis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerShapeFile As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
