Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiAnalysisWolf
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
        Me.Page_Datasource = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatasource = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatasource = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatasource = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Zeitraum = New DevExpress.XtraWizard.WizardPage()
        Me.lcZeitraum = New DevExpress.XtraLayout.LayoutControl()
        Me.optZeitraumNo = New DevExpress.XtraEditors.CheckEdit()
        Me.optZeitraumWolfsjahr = New DevExpress.XtraEditors.CheckEdit()
        Me.cboWolfsjahr = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.optZeitraumDatum = New DevExpress.XtraEditors.CheckEdit()
        Me.txtDatumVon = New DevExpress.XtraEditors.TextEdit()
        Me.txtDatumBis = New DevExpress.XtraEditors.TextEdit()
        Me.rootZeitraum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZeitraum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemZeitraumNo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZeitraumWolfsjahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemWolfsjahr = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemZeitraumDatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumVon = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumBis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerZeitraum = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Territorium = New DevExpress.XtraWizard.WizardPage()
        Me.lcTerritorium = New DevExpress.XtraLayout.LayoutControl()
        Me.lstTerritorien = New NORNERIO.Standard.Controls.DevEx.ListBoxEx()
        Me.lblTerritorienStatus = New DevExpress.XtraEditors.LabelControl()
        Me.rootTerritorium = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpTerritorium = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemTerritorienListe = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemTerritorienStatus = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datasource.SuspendLayout()
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatasource.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Zeitraum.SuspendLayout()
        CType(Me.lcZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcZeitraum.SuspendLayout()
        CType(Me.optZeitraumNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optZeitraumWolfsjahr.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWolfsjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optZeitraumDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumVon.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumBis.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumWolfsjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemWolfsjahr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemZeitraumDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumVon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumBis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerZeitraum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Territorium.SuspendLayout()
        CType(Me.lcTerritorium, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcTerritorium.SuspendLayout()
        CType(Me.rootTerritorium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpTerritorium, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTerritorienListe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemTerritorienStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für die Wolf-Auswertung."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datasource)
        Me.WizardControl.Controls.Add(Me.Page_Zeitraum)
        Me.WizardControl.Controls.Add(Me.Page_Territorium)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datasource, Me.Page_Zeitraum, Me.Page_Territorium})
        Me.WizardControl.Size = New System.Drawing.Size(634, 448)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datasource
        '
        Me.Page_Datasource.Controls.Add(Me.lcDatasource)
        Me.Page_Datasource.DescriptionText = "Legen Sie die Datenquelle für die Auswertung fest."
        Me.Page_Datasource.Name = "Page_Datasource"
        Me.Page_Datasource.Size = New System.Drawing.Size(600, 281)
        Me.Page_Datasource.Text = "Datenquelle festlegen"
        '
        'lcDatasource
        '
        Me.lcDatasource.Controls.Add(Me.optFilter)
        Me.lcDatasource.Controls.Add(Me.optDataBase)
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
        Me.optDataBase.EditValue = True
        Me.optDataBase.Location = New System.Drawing.Point(26, 63)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "Gesamte &Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(548, 20)
        Me.optDataBase.StyleController = Me.lcDatasource
        Me.optDataBase.TabIndex = 1
        '
        'rootDatasource
        '
        Me.rootDatasource.GroupBordersVisible = False
        Me.rootDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatasource})
        Me.rootDatasource.Name = "rootDatasource"
        Me.rootDatasource.Size = New System.Drawing.Size(600, 281)
        Me.rootDatasource.TextVisible = False
        '
        'grpDatasource
        '
        Me.grpDatasource.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.leerDatasource})
        Me.grpDatasource.Location = New System.Drawing.Point(0, 0)
        Me.grpDatasource.Name = "grpDatasource"
        Me.grpDatasource.Size = New System.Drawing.Size(580, 261)
        Me.grpDatasource.Text = "Datenquelle"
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
        'leerDatasource
        '
        Me.leerDatasource.AllowHotTrack = False
        Me.leerDatasource.Location = New System.Drawing.Point(0, 50)
        Me.leerDatasource.Name = "leerDatasource"
        Me.leerDatasource.Size = New System.Drawing.Size(556, 171)
        '
        'Page_Zeitraum
        '
        Me.Page_Zeitraum.Controls.Add(Me.lcZeitraum)
        Me.Page_Zeitraum.DescriptionText = "Legen Sie die Parameter für die Auswertung fest."
        Me.Page_Zeitraum.Name = "Page_Zeitraum"
        Me.Page_Zeitraum.Size = New System.Drawing.Size(600, 281)
        Me.Page_Zeitraum.Text = "Zeitraum einschränken"
        '
        'lcZeitraum
        '
        Me.lcZeitraum.Controls.Add(Me.optZeitraumNo)
        Me.lcZeitraum.Controls.Add(Me.optZeitraumWolfsjahr)
        Me.lcZeitraum.Controls.Add(Me.cboWolfsjahr)
        Me.lcZeitraum.Controls.Add(Me.optZeitraumDatum)
        Me.lcZeitraum.Controls.Add(Me.txtDatumVon)
        Me.lcZeitraum.Controls.Add(Me.txtDatumBis)
        Me.lcZeitraum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcZeitraum.Location = New System.Drawing.Point(0, 0)
        Me.lcZeitraum.Name = "lcZeitraum"
        Me.lcZeitraum.Root = Me.rootZeitraum
        Me.lcZeitraum.Size = New System.Drawing.Size(600, 281)
        Me.lcZeitraum.TabIndex = 0
        Me.lcZeitraum.Text = "lcZeitraum"
        '
        'optZeitraumNo
        '
        Me.optZeitraumNo.AccessibleDescription = "Wertet alle Zeiträume aus."
        Me.optZeitraumNo.AccessibleName = "Keine Einschränkung"
        Me.optZeitraumNo.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optZeitraumNo.EditValue = True
        Me.optZeitraumNo.Location = New System.Drawing.Point(26, 38)
        Me.optZeitraumNo.Name = "optZeitraumNo"
        Me.optZeitraumNo.Properties.Caption = "&Keine Einschränkung"
        Me.optZeitraumNo.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optZeitraumNo.Properties.RadioGroupIndex = 2
        Me.optZeitraumNo.Size = New System.Drawing.Size(548, 20)
        Me.optZeitraumNo.StyleController = Me.lcZeitraum
        Me.optZeitraumNo.TabIndex = 0
        '
        'optZeitraumWolfsjahr
        '
        Me.optZeitraumWolfsjahr.AccessibleDescription = "Schränkt die Auswertung auf ein Wolfsjahr ein."
        Me.optZeitraumWolfsjahr.AccessibleName = "Nach Wolfsjahr"
        Me.optZeitraumWolfsjahr.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optZeitraumWolfsjahr.Location = New System.Drawing.Point(26, 63)
        Me.optZeitraumWolfsjahr.Name = "optZeitraumWolfsjahr"
        Me.optZeitraumWolfsjahr.Properties.Caption = "Nach &Wolfsjahr"
        Me.optZeitraumWolfsjahr.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optZeitraumWolfsjahr.Properties.RadioGroupIndex = 2
        Me.optZeitraumWolfsjahr.Size = New System.Drawing.Size(548, 20)
        Me.optZeitraumWolfsjahr.StyleController = Me.lcZeitraum
        Me.optZeitraumWolfsjahr.TabIndex = 1
        '
        'cboWolfsjahr
        '
        Me.cboWolfsjahr.AccessibleDescription = "Wolfsjahr, auf das die Auswertung eingeschränkt wird."
        Me.cboWolfsjahr.AccessibleName = "Wolfsjahr"
        Me.cboWolfsjahr.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboWolfsjahr.Location = New System.Drawing.Point(107, 88)
        Me.cboWolfsjahr.Name = "cboWolfsjahr"
        Me.cboWolfsjahr.SelectOnFocus = True
        Me.cboWolfsjahr.Size = New System.Drawing.Size(467, 21)
        Me.cboWolfsjahr.TabIndex = 2
        '
        'optZeitraumDatum
        '
        Me.optZeitraumDatum.AccessibleDescription = "Schränkt die Auswertung auf einen Datumsbereich ein."
        Me.optZeitraumDatum.AccessibleName = "Nach Datum"
        Me.optZeitraumDatum.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optZeitraumDatum.Location = New System.Drawing.Point(26, 113)
        Me.optZeitraumDatum.Name = "optZeitraumDatum"
        Me.optZeitraumDatum.Properties.Caption = "Nach &Datum"
        Me.optZeitraumDatum.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optZeitraumDatum.Properties.RadioGroupIndex = 2
        Me.optZeitraumDatum.Size = New System.Drawing.Size(548, 20)
        Me.optZeitraumDatum.StyleController = Me.lcZeitraum
        Me.optZeitraumDatum.TabIndex = 3
        '
        'txtDatumVon
        '
        Me.txtDatumVon.AccessibleDescription = "Erster Tag des auszuwertenden Zeitraums."
        Me.txtDatumVon.AccessibleName = "Datum von"
        Me.txtDatumVon.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumVon.Location = New System.Drawing.Point(107, 138)
        Me.txtDatumVon.Name = "txtDatumVon"
        Me.txtDatumVon.Size = New System.Drawing.Size(467, 20)
        Me.txtDatumVon.StyleController = Me.lcZeitraum
        Me.txtDatumVon.TabIndex = 4
        '
        'txtDatumBis
        '
        Me.txtDatumBis.AccessibleDescription = "Letzter Tag des auszuwertenden Zeitraums."
        Me.txtDatumBis.AccessibleName = "Datum bis"
        Me.txtDatumBis.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumBis.Location = New System.Drawing.Point(107, 162)
        Me.txtDatumBis.Name = "txtDatumBis"
        Me.txtDatumBis.Size = New System.Drawing.Size(467, 20)
        Me.txtDatumBis.StyleController = Me.lcZeitraum
        Me.txtDatumBis.TabIndex = 5
        '
        'rootZeitraum
        '
        Me.rootZeitraum.GroupBordersVisible = False
        Me.rootZeitraum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZeitraum})
        Me.rootZeitraum.Name = "rootZeitraum"
        Me.rootZeitraum.Size = New System.Drawing.Size(600, 281)
        Me.rootZeitraum.TextVisible = False
        '
        'grpZeitraum
        '
        Me.grpZeitraum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemZeitraumNo, Me.itemZeitraumWolfsjahr, Me.itemWolfsjahr, Me.itemZeitraumDatum, Me.itemDatumVon, Me.itemDatumBis, Me.leerZeitraum})
        Me.grpZeitraum.Location = New System.Drawing.Point(0, 0)
        Me.grpZeitraum.Name = "grpZeitraum"
        Me.grpZeitraum.Size = New System.Drawing.Size(580, 261)
        Me.grpZeitraum.Text = "Zeitraum"
        '
        'itemZeitraumNo
        '
        Me.itemZeitraumNo.Control = Me.optZeitraumNo
        Me.itemZeitraumNo.Location = New System.Drawing.Point(0, 0)
        Me.itemZeitraumNo.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumNo.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumNo.Name = "itemZeitraumNo"
        Me.itemZeitraumNo.Size = New System.Drawing.Size(556, 25)
        Me.itemZeitraumNo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumNo.TextVisible = False
        '
        'itemZeitraumWolfsjahr
        '
        Me.itemZeitraumWolfsjahr.Control = Me.optZeitraumWolfsjahr
        Me.itemZeitraumWolfsjahr.Location = New System.Drawing.Point(0, 25)
        Me.itemZeitraumWolfsjahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumWolfsjahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumWolfsjahr.Name = "itemZeitraumWolfsjahr"
        Me.itemZeitraumWolfsjahr.Size = New System.Drawing.Size(556, 25)
        Me.itemZeitraumWolfsjahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumWolfsjahr.TextVisible = False
        '
        'itemWolfsjahr
        '
        Me.itemWolfsjahr.Control = Me.cboWolfsjahr
        Me.itemWolfsjahr.Location = New System.Drawing.Point(0, 50)
        Me.itemWolfsjahr.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemWolfsjahr.MinSize = New System.Drawing.Size(54, 25)
        Me.itemWolfsjahr.Name = "itemWolfsjahr"
        Me.itemWolfsjahr.Size = New System.Drawing.Size(556, 25)
        Me.itemWolfsjahr.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemWolfsjahr.Text = "Wolfs&jahr"
        '
        'itemZeitraumDatum
        '
        Me.itemZeitraumDatum.Control = Me.optZeitraumDatum
        Me.itemZeitraumDatum.Location = New System.Drawing.Point(0, 75)
        Me.itemZeitraumDatum.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemZeitraumDatum.MinSize = New System.Drawing.Size(54, 25)
        Me.itemZeitraumDatum.Name = "itemZeitraumDatum"
        Me.itemZeitraumDatum.Size = New System.Drawing.Size(556, 25)
        Me.itemZeitraumDatum.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemZeitraumDatum.TextVisible = False
        '
        'itemDatumVon
        '
        Me.itemDatumVon.Control = Me.txtDatumVon
        Me.itemDatumVon.Location = New System.Drawing.Point(0, 100)
        Me.itemDatumVon.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemDatumVon.MinSize = New System.Drawing.Size(54, 24)
        Me.itemDatumVon.Name = "itemDatumVon"
        Me.itemDatumVon.Size = New System.Drawing.Size(556, 24)
        Me.itemDatumVon.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatumVon.Text = "&von"
        '
        'itemDatumBis
        '
        Me.itemDatumBis.Control = Me.txtDatumBis
        Me.itemDatumBis.Location = New System.Drawing.Point(0, 124)
        Me.itemDatumBis.MaxSize = New System.Drawing.Size(0, 24)
        Me.itemDatumBis.MinSize = New System.Drawing.Size(54, 24)
        Me.itemDatumBis.Name = "itemDatumBis"
        Me.itemDatumBis.Size = New System.Drawing.Size(556, 24)
        Me.itemDatumBis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatumBis.Text = "&bis"
        '
        'leerZeitraum
        '
        Me.leerZeitraum.AllowHotTrack = False
        Me.leerZeitraum.Location = New System.Drawing.Point(0, 148)
        Me.leerZeitraum.Name = "leerZeitraum"
        Me.leerZeitraum.Size = New System.Drawing.Size(556, 73)
        '
        'Page_Territorium
        '
        Me.Page_Territorium.Controls.Add(Me.lcTerritorium)
        Me.Page_Territorium.DescriptionText = "Schränken Sie die Auswertung auf Territorien ein."
        Me.Page_Territorium.Name = "Page_Territorium"
        Me.Page_Territorium.Size = New System.Drawing.Size(600, 281)
        Me.Page_Territorium.Text = "Territorien einschränken"
        '
        'lcTerritorium
        '
        Me.lcTerritorium.Controls.Add(Me.lstTerritorien)
        Me.lcTerritorium.Controls.Add(Me.lblTerritorienStatus)
        Me.lcTerritorium.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcTerritorium.Location = New System.Drawing.Point(0, 0)
        Me.lcTerritorium.Name = "lcTerritorium"
        Me.lcTerritorium.Root = Me.rootTerritorium
        Me.lcTerritorium.Size = New System.Drawing.Size(600, 281)
        Me.lcTerritorium.TabIndex = 0
        Me.lcTerritorium.Text = "lcTerritorium"
        '
        'lstTerritorien
        '
        Me.lstTerritorien.AccessibleDescription = "Territorien, auf die die Auswertung eingeschränkt wird."
        Me.lstTerritorien.AccessibleName = "Gewählte Territorien"
        Me.lstTerritorien.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.lstTerritorien.Location = New System.Drawing.Point(26, 98)
        Me.lstTerritorien.Name = "lstTerritorien"
        Me.lstTerritorien.Size = New System.Drawing.Size(548, 311)
        Me.lstTerritorien.TabIndex = 4
        '
        'lblTerritorienStatus
        '
        Me.lblTerritorienStatus.AccessibleDescription = "Zeigt, wie viele Territorien gewählt sind."
        Me.lblTerritorienStatus.AccessibleName = "Auswahlstand der Territorien"
        Me.lblTerritorienStatus.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblTerritorienStatus.Location = New System.Drawing.Point(26, 413)
        Me.lblTerritorienStatus.Name = "lblTerritorienStatus"
        Me.lblTerritorienStatus.Size = New System.Drawing.Size(548, 13)
        Me.lblTerritorienStatus.StyleController = Me.lcTerritorium
        Me.lblTerritorienStatus.TabIndex = 5
        Me.lblTerritorienStatus.Text = ""
        '
        'rootTerritorium
        '
        Me.rootTerritorium.GroupBordersVisible = False
        Me.rootTerritorium.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpTerritorium})
        Me.rootTerritorium.Name = "rootTerritorium"
        Me.rootTerritorium.Size = New System.Drawing.Size(600, 281)
        Me.rootTerritorium.TextVisible = False
        '
        'grpTerritorium
        '
        Me.grpTerritorium.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemTerritorienListe, Me.itemTerritorienStatus})
        Me.grpTerritorium.Location = New System.Drawing.Point(0, 0)
        Me.grpTerritorium.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpTerritorium.Name = "grpTerritorium"
        Me.grpTerritorium.Size = New System.Drawing.Size(580, 261)
        Me.grpTerritorium.Text = "Ausgewählte Territorien"
        '
        'itemTerritorienListe
        '
        Me.itemTerritorienListe.Control = Me.lstTerritorien
        Me.itemTerritorienListe.Location = New System.Drawing.Point(0, 0)
        Me.itemTerritorienListe.Name = "itemTerritorienListe"
        Me.itemTerritorienListe.Size = New System.Drawing.Size(556, 166)
        Me.itemTerritorienListe.TextVisible = False
        '
        'itemTerritorienStatus
        '
        Me.itemTerritorienStatus.Control = Me.lblTerritorienStatus
        Me.itemTerritorienStatus.Location = New System.Drawing.Point(0, 166)
        Me.itemTerritorienStatus.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemTerritorienStatus.MinSize = New System.Drawing.Size(54, 17)
        Me.itemTerritorienStatus.Name = "itemTerritorienStatus"
        Me.itemTerritorienStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.itemTerritorienStatus.Size = New System.Drawing.Size(556, 17)
        Me.itemTerritorienStatus.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemTerritorienStatus.TextVisible = False
        '
        'frmAssiAnalysisWolf
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 448)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiAnalysisWolf"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Wolf-Auswertung"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datasource.ResumeLayout(False)
        CType(Me.lcDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatasource.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Zeitraum.ResumeLayout(False)
        CType(Me.lcZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcZeitraum.ResumeLayout(False)
        CType(Me.optZeitraumNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optZeitraumWolfsjahr.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWolfsjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optZeitraumDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumVon.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumBis.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumWolfsjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemWolfsjahr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemZeitraumDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumVon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumBis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerZeitraum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Territorium.ResumeLayout(False)
        CType(Me.lcTerritorium, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcTerritorium.ResumeLayout(False)
        CType(Me.rootTerritorium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpTerritorium, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTerritorienListe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemTerritorienStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datasource As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatasource As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatasource As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatasource As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Zeitraum As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZeitraum As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optZeitraumNo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optZeitraumWolfsjahr As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboWolfsjahr As Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents optZeitraumDatum As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtDatumVon As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDatumBis As DevExpress.XtraEditors.TextEdit
    Friend WithEvents rootZeitraum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZeitraum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemZeitraumNo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZeitraumWolfsjahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemWolfsjahr As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemZeitraumDatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumVon As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumBis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerZeitraum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Territorium As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcTerritorium As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lstTerritorien As Standard.Controls.DevEx.ListBoxEx
    Friend WithEvents lblTerritorienStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootTerritorium As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpTerritorium As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemTerritorienListe As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemTerritorienStatus As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
