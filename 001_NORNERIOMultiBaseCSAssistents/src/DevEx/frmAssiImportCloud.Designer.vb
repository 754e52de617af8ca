Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiImportCloud
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Zugangsdaten = New DevExpress.XtraWizard.WizardPage()
        Me.lcZugangsdaten = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBenutzername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.chkStoreLoginData = New DevExpress.XtraEditors.CheckEdit()
        Me.cmdCheckData = New DevExpress.XtraEditors.SimpleButton()
        Me.lblHinweis = New DevExpress.XtraEditors.LabelControl()
        Me.rootZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpZugangsdaten = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBenutzername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemCheckData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerCheckData = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.leerZugangsdaten = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemHinweis = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_ImportDatum = New DevExpress.XtraWizard.WizardPage()
        Me.lcImportDatum = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDatumStart = New DevExpress.XtraEditors.DateEdit()
        Me.txtDatumEnde = New DevExpress.XtraEditors.DateEdit()
        Me.rootImportDatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpImportDatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerImportDatum = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Filter = New DevExpress.XtraWizard.WizardPage()
        Me.lcFilter = New DevExpress.XtraLayout.LayoutControl()
        Me.chkChangedBeobachtungen = New DevExpress.XtraEditors.CheckEdit()
        Me.chkChangedMasterData = New DevExpress.XtraEditors.CheckEdit()
        Me.rootFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpFilter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemChangedBeobachtungen = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemChangedMasterData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerFilter = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Zugangsdaten.SuspendLayout()
        CType(Me.lcZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcZugangsdaten.SuspendLayout()
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStoreLoginData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCheckData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerCheckData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerZugangsdaten, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_ImportDatum.SuspendLayout()
        CType(Me.lcImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcImportDatum.SuspendLayout()
        CType(Me.txtDatumStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerImportDatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filter.SuspendLayout()
        CType(Me.lcFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFilter.SuspendLayout()
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChangedMasterData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemChangedMasterData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Import aus der MultiBaseCS Cloud."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Zugangsdaten)
        Me.WizardControl.Controls.Add(Me.Page_ImportDatum)
        Me.WizardControl.Controls.Add(Me.Page_Filter)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Zugangsdaten, Me.Page_ImportDatum, Me.Page_Filter})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Zugangsdaten
        '
        Me.Page_Zugangsdaten.Controls.Add(Me.lcZugangsdaten)
        Me.Page_Zugangsdaten.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal cloud.anbieter.example an."
        Me.Page_Zugangsdaten.Name = "Page_Zugangsdaten"
        Me.Page_Zugangsdaten.Size = New System.Drawing.Size(600, 241)
        Me.Page_Zugangsdaten.Text = "Zugangsdaten"
        '
        'lcZugangsdaten
        '
        Me.lcZugangsdaten.Controls.Add(Me.txtBenutzername)
        Me.lcZugangsdaten.Controls.Add(Me.txtPassword)
        Me.lcZugangsdaten.Controls.Add(Me.chkStoreLoginData)
        Me.lcZugangsdaten.Controls.Add(Me.cmdCheckData)
        Me.lcZugangsdaten.Controls.Add(Me.lblHinweis)
        Me.lcZugangsdaten.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcZugangsdaten.Location = New System.Drawing.Point(0, 0)
        Me.lcZugangsdaten.Name = "lcZugangsdaten"
        Me.lcZugangsdaten.Root = Me.rootZugangsdaten
        Me.lcZugangsdaten.Size = New System.Drawing.Size(600, 241)
        Me.lcZugangsdaten.TabIndex = 0
        Me.lcZugangsdaten.Text = "lcZugangsdaten"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.AccessibleDescription = "Benutzername inklusive Cloud-Nummer, zum Beispiel Tester#125."
        Me.txtBenutzername.AccessibleName = "Benutzername"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.IsReadOnly = False
        Me.txtBenutzername.Location = New System.Drawing.Point(146, 38)
        Me.txtBenutzername.MaxLength = 0
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.Size = New System.Drawing.Size(428, 21)
        Me.txtBenutzername.TabIndex = 0
        Me.txtBenutzername.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Kennwort Ihres MultiBaseCS Benutzerkontos."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Location = New System.Drawing.Point(146, 63)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(428, 21)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'chkStoreLoginData
        '
        Me.chkStoreLoginData.AccessibleDescription = "Merkt sich Benutzername und Kennwort für den nächsten Aufruf."
        Me.chkStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        Me.chkStoreLoginData.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkStoreLoginData.Location = New System.Drawing.Point(146, 88)
        Me.chkStoreLoginData.Name = "chkStoreLoginData"
        Me.chkStoreLoginData.Properties.Caption = "Zugangsdaten &speichern"
        Me.chkStoreLoginData.Size = New System.Drawing.Size(428, 20)
        Me.chkStoreLoginData.StyleController = Me.lcZugangsdaten
        Me.chkStoreLoginData.TabIndex = 2
        '
        'cmdCheckData
        '
        Me.cmdCheckData.AccessibleDescription = "Meldet sich mit den eingegebenen Daten an und nennt den Namen der Cloud."
        Me.cmdCheckData.AccessibleName = "Zugangsdaten prüfen"
        Me.cmdCheckData.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdCheckData.Location = New System.Drawing.Point(26, 113)
        Me.cmdCheckData.Name = "cmdCheckData"
        Me.cmdCheckData.Size = New System.Drawing.Size(170, 24)
        Me.cmdCheckData.StyleController = Me.lcZugangsdaten
        Me.cmdCheckData.TabIndex = 3
        Me.cmdCheckData.Text = "Zugangsdaten &prüfen"
        '
        'lblHinweis
        '
        Me.lblHinweis.AccessibleDescription = "Erläutert den Aufbau des Benutzernamens."
        Me.lblHinweis.AccessibleName = "Hinweis zum Benutzernamen"
        Me.lblHinweis.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblHinweis.Location = New System.Drawing.Point(26, 218)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(548, 13)
        Me.lblHinweis.StyleController = Me.lcZugangsdaten
        Me.lblHinweis.TabIndex = 4
        Me.lblHinweis.Text = "(*) Benutzername inkl. Cloud-Nummer (z. B.: Tester#125)"
        '
        'rootZugangsdaten
        '
        Me.rootZugangsdaten.GroupBordersVisible = False
        Me.rootZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpZugangsdaten})
        Me.rootZugangsdaten.Name = "rootZugangsdaten"
        Me.rootZugangsdaten.Size = New System.Drawing.Size(600, 241)
        Me.rootZugangsdaten.TextVisible = False
        '
        'grpZugangsdaten
        '
        Me.grpZugangsdaten.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBenutzername, Me.itemPassword, Me.itemStoreLoginData, Me.itemCheckData, Me.leerCheckData, Me.leerZugangsdaten, Me.itemHinweis})
        Me.grpZugangsdaten.Location = New System.Drawing.Point(0, 0)
        Me.grpZugangsdaten.Name = "grpZugangsdaten"
        Me.grpZugangsdaten.Size = New System.Drawing.Size(580, 221)
        Me.grpZugangsdaten.Text = "Zugangsdaten zum Portal cloud.anbieter.example"
        '
        'itemBenutzername
        '
        Me.itemBenutzername.Control = Me.txtBenutzername
        Me.itemBenutzername.Location = New System.Drawing.Point(0, 0)
        Me.itemBenutzername.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBenutzername.MinSize = New System.Drawing.Size(146, 25)
        Me.itemBenutzername.Name = "itemBenutzername"
        Me.itemBenutzername.Size = New System.Drawing.Size(556, 25)
        Me.itemBenutzername.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBenutzername.Text = "&Benutzername (*)"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 25)
        Me.itemPassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPassword.MinSize = New System.Drawing.Size(146, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(556, 25)
        Me.itemPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPassword.Text = "&Kennwort"
        '
        'itemStoreLoginData
        '
        Me.itemStoreLoginData.Control = Me.chkStoreLoginData
        Me.itemStoreLoginData.Location = New System.Drawing.Point(0, 50)
        Me.itemStoreLoginData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStoreLoginData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStoreLoginData.Name = "itemStoreLoginData"
        Me.itemStoreLoginData.Size = New System.Drawing.Size(556, 25)
        Me.itemStoreLoginData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStoreLoginData.Text = " "
        '
        'itemCheckData
        '
        Me.itemCheckData.Control = Me.cmdCheckData
        Me.itemCheckData.Location = New System.Drawing.Point(0, 75)
        Me.itemCheckData.MaxSize = New System.Drawing.Size(272, 28)
        Me.itemCheckData.MinSize = New System.Drawing.Size(272, 28)
        Me.itemCheckData.Name = "itemCheckData"
        Me.itemCheckData.Size = New System.Drawing.Size(272, 28)
        Me.itemCheckData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCheckData.Text = " "
        '
        'leerCheckData
        '
        Me.leerCheckData.AllowHotTrack = False
        Me.leerCheckData.Location = New System.Drawing.Point(272, 75)
        Me.leerCheckData.MaxSize = New System.Drawing.Size(0, 28)
        Me.leerCheckData.MinSize = New System.Drawing.Size(10, 28)
        Me.leerCheckData.Name = "leerCheckData"
        Me.leerCheckData.Size = New System.Drawing.Size(284, 28)
        Me.leerCheckData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        '
        'leerZugangsdaten
        '
        Me.leerZugangsdaten.AllowHotTrack = False
        Me.leerZugangsdaten.Location = New System.Drawing.Point(0, 103)
        Me.leerZugangsdaten.Name = "leerZugangsdaten"
        Me.leerZugangsdaten.Size = New System.Drawing.Size(556, 78)
        '
        'itemHinweis
        '
        Me.itemHinweis.Control = Me.lblHinweis
        Me.itemHinweis.Location = New System.Drawing.Point(0, 181)
        Me.itemHinweis.MaxSize = New System.Drawing.Size(0, 17)
        Me.itemHinweis.MinSize = New System.Drawing.Size(54, 17)
        Me.itemHinweis.Name = "itemHinweis"
        Me.itemHinweis.Size = New System.Drawing.Size(556, 17)
        Me.itemHinweis.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemHinweis.TextVisible = False
        '
        'Page_ImportDatum
        '
        Me.Page_ImportDatum.Controls.Add(Me.lcImportDatum)
        Me.Page_ImportDatum.DescriptionText = "Schränken Sie die zu importierenden Daten ein."
        Me.Page_ImportDatum.Name = "Page_ImportDatum"
        Me.Page_ImportDatum.Size = New System.Drawing.Size(600, 241)
        Me.Page_ImportDatum.Text = "Importdaten"
        '
        'lcImportDatum
        '
        Me.lcImportDatum.Controls.Add(Me.txtDatumStart)
        Me.lcImportDatum.Controls.Add(Me.txtDatumEnde)
        Me.lcImportDatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcImportDatum.Location = New System.Drawing.Point(0, 0)
        Me.lcImportDatum.Name = "lcImportDatum"
        Me.lcImportDatum.Root = Me.rootImportDatum
        Me.lcImportDatum.Size = New System.Drawing.Size(600, 241)
        Me.lcImportDatum.TabIndex = 0
        Me.lcImportDatum.Text = "lcImportDatum"
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleDescription = "Frühestes Datum der zu importierenden Daten."
        Me.txtDatumStart.AccessibleName = "Startdatum"
        Me.txtDatumStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumStart.EditValue = Nothing
        Me.txtDatumStart.Location = New System.Drawing.Point(136, 38)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumStart.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.txtDatumStart.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        Me.txtDatumStart.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatumStart.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumStart.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumStart.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumStart.Properties.MaxLength = 10
        Me.txtDatumStart.Properties.NullText = ""
        Me.txtDatumStart.Properties.ShowClear = True
        Me.txtDatumStart.Size = New System.Drawing.Size(438, 20)
        Me.txtDatumStart.StyleController = Me.lcImportDatum
        Me.txtDatumStart.TabIndex = 0
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleDescription = "Spätestes Datum der zu importierenden Daten."
        Me.txtDatumEnde.AccessibleName = "Enddatum"
        Me.txtDatumEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumEnde.EditValue = Nothing
        Me.txtDatumEnde.Location = New System.Drawing.Point(136, 63)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumEnde.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Vista
        Me.txtDatumEnde.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        Me.txtDatumEnde.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatumEnde.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumEnde.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumEnde.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumEnde.Properties.MaxLength = 10
        Me.txtDatumEnde.Properties.NullText = ""
        Me.txtDatumEnde.Properties.ShowClear = True
        Me.txtDatumEnde.Size = New System.Drawing.Size(438, 20)
        Me.txtDatumEnde.StyleController = Me.lcImportDatum
        Me.txtDatumEnde.TabIndex = 1
        '
        'rootImportDatum
        '
        Me.rootImportDatum.GroupBordersVisible = False
        Me.rootImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpImportDatum})
        Me.rootImportDatum.Name = "rootImportDatum"
        Me.rootImportDatum.Size = New System.Drawing.Size(600, 241)
        Me.rootImportDatum.TextVisible = False
        '
        'grpImportDatum
        '
        Me.grpImportDatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatumStart, Me.itemDatumEnde, Me.leerImportDatum})
        Me.grpImportDatum.Location = New System.Drawing.Point(0, 0)
        Me.grpImportDatum.Name = "grpImportDatum"
        Me.grpImportDatum.Size = New System.Drawing.Size(580, 221)
        Me.grpImportDatum.Text = "Importdaten einschränken"
        '
        'itemDatumStart
        '
        Me.itemDatumStart.Control = Me.txtDatumStart
        Me.itemDatumStart.Location = New System.Drawing.Point(0, 0)
        Me.itemDatumStart.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDatumStart.MinSize = New System.Drawing.Size(136, 25)
        Me.itemDatumStart.Name = "itemDatumStart"
        Me.itemDatumStart.Size = New System.Drawing.Size(556, 25)
        Me.itemDatumStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatumStart.Text = "&Startdatum"
        '
        'itemDatumEnde
        '
        Me.itemDatumEnde.Control = Me.txtDatumEnde
        Me.itemDatumEnde.Location = New System.Drawing.Point(0, 25)
        Me.itemDatumEnde.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemDatumEnde.MinSize = New System.Drawing.Size(136, 25)
        Me.itemDatumEnde.Name = "itemDatumEnde"
        Me.itemDatumEnde.Size = New System.Drawing.Size(556, 25)
        Me.itemDatumEnde.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatumEnde.Text = "&Enddatum"
        '
        'leerImportDatum
        '
        Me.leerImportDatum.AllowHotTrack = False
        Me.leerImportDatum.Location = New System.Drawing.Point(0, 50)
        Me.leerImportDatum.Name = "leerImportDatum"
        Me.leerImportDatum.Size = New System.Drawing.Size(556, 148)
        '
        'Page_Filter
        '
        Me.Page_Filter.Controls.Add(Me.lcFilter)
        Me.Page_Filter.DescriptionText = "Legen Sie weitere Importoptionen fest."
        Me.Page_Filter.Name = "Page_Filter"
        Me.Page_Filter.Size = New System.Drawing.Size(600, 241)
        Me.Page_Filter.Text = "Weitere Optionen"
        '
        'lcFilter
        '
        Me.lcFilter.Controls.Add(Me.chkChangedBeobachtungen)
        Me.lcFilter.Controls.Add(Me.chkChangedMasterData)
        Me.lcFilter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFilter.Location = New System.Drawing.Point(0, 0)
        Me.lcFilter.Name = "lcFilter"
        Me.lcFilter.Root = Me.rootFilter
        Me.lcFilter.Size = New System.Drawing.Size(600, 241)
        Me.lcFilter.TabIndex = 0
        Me.lcFilter.Text = "lcFilter"
        '
        'chkChangedBeobachtungen
        '
        Me.chkChangedBeobachtungen.AccessibleDescription = "Übernimmt auch Beobachtungen, die in der Cloud geändert wurden."
        Me.chkChangedBeobachtungen.AccessibleName = "Geänderte Beobachtungen übernehmen"
        Me.chkChangedBeobachtungen.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkChangedBeobachtungen.Location = New System.Drawing.Point(26, 38)
        Me.chkChangedBeobachtungen.Name = "chkChangedBeobachtungen"
        Me.chkChangedBeobachtungen.Properties.Caption = "Geänderte &Beobachtungen übernehmen"
        Me.chkChangedBeobachtungen.Size = New System.Drawing.Size(548, 20)
        Me.chkChangedBeobachtungen.StyleController = Me.lcFilter
        Me.chkChangedBeobachtungen.TabIndex = 0
        '
        'chkChangedMasterData
        '
        Me.chkChangedMasterData.AccessibleDescription = "Übernimmt auch Stammdaten, die in der Cloud geändert wurden."
        Me.chkChangedMasterData.AccessibleName = "Geänderte Stammdaten übernehmen"
        Me.chkChangedMasterData.AccessibleRole = System.Windows.Forms.AccessibleRole.CheckButton
        Me.chkChangedMasterData.Location = New System.Drawing.Point(26, 63)
        Me.chkChangedMasterData.Name = "chkChangedMasterData"
        Me.chkChangedMasterData.Properties.Caption = "Geänderte &Stammdaten übernehmen"
        Me.chkChangedMasterData.Size = New System.Drawing.Size(548, 20)
        Me.chkChangedMasterData.StyleController = Me.lcFilter
        Me.chkChangedMasterData.TabIndex = 1
        '
        'rootFilter
        '
        Me.rootFilter.GroupBordersVisible = False
        Me.rootFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpFilter})
        Me.rootFilter.Name = "rootFilter"
        Me.rootFilter.Size = New System.Drawing.Size(600, 241)
        Me.rootFilter.TextVisible = False
        '
        'grpFilter
        '
        Me.grpFilter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemChangedBeobachtungen, Me.itemChangedMasterData, Me.leerFilter})
        Me.grpFilter.Location = New System.Drawing.Point(0, 0)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(580, 221)
        Me.grpFilter.Text = "Weitere Importoptionen"
        '
        'itemChangedBeobachtungen
        '
        Me.itemChangedBeobachtungen.Control = Me.chkChangedBeobachtungen
        Me.itemChangedBeobachtungen.Location = New System.Drawing.Point(0, 0)
        Me.itemChangedBeobachtungen.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedBeobachtungen.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedBeobachtungen.Name = "itemChangedBeobachtungen"
        Me.itemChangedBeobachtungen.Size = New System.Drawing.Size(556, 25)
        Me.itemChangedBeobachtungen.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedBeobachtungen.TextVisible = False
        '
        'itemChangedMasterData
        '
        Me.itemChangedMasterData.Control = Me.chkChangedMasterData
        Me.itemChangedMasterData.Location = New System.Drawing.Point(0, 25)
        Me.itemChangedMasterData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemChangedMasterData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemChangedMasterData.Name = "itemChangedMasterData"
        Me.itemChangedMasterData.Size = New System.Drawing.Size(556, 25)
        Me.itemChangedMasterData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemChangedMasterData.TextVisible = False
        '
        'leerFilter
        '
        Me.leerFilter.AllowHotTrack = False
        Me.leerFilter.Location = New System.Drawing.Point(0, 50)
        Me.leerFilter.Name = "leerFilter"
        Me.leerFilter.Size = New System.Drawing.Size(556, 148)
        '
        'frmAssiImportCloud
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiImportCloud"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import aus dem Portal cloud.anbieter.example"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Zugangsdaten.ResumeLayout(False)
        CType(Me.lcZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcZugangsdaten.ResumeLayout(False)
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStoreLoginData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCheckData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerCheckData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerZugangsdaten, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemHinweis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_ImportDatum.ResumeLayout(False)
        CType(Me.lcImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcImportDatum.ResumeLayout(False)
        CType(Me.txtDatumStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerImportDatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filter.ResumeLayout(False)
        CType(Me.lcFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFilter.ResumeLayout(False)
        CType(Me.chkChangedBeobachtungen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChangedMasterData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedBeobachtungen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemChangedMasterData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Zugangsdaten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcZugangsdaten As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBenutzername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents chkStoreLoginData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmdCheckData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblHinweis As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpZugangsdaten As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemCheckData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerCheckData As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents leerZugangsdaten As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemHinweis As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_ImportDatum As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcImportDatum As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDatumStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDatumEnde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents rootImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpImportDatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerImportDatum As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFilter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents chkChangedBeobachtungen As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkChangedMasterData As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpFilter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemChangedBeobachtungen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemChangedMasterData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerFilter As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
