Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportWerbeo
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
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.optFilter = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBase = New DevExpress.XtraEditors.CheckEdit()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemFilter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDataBase = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenquelle = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Login = New DevExpress.XtraWizard.WizardPage()
        Me.lcLogin = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBenutzername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.cboStoreLoginData = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootLogin = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpLogin = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBenutzername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerLogin = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Options = New DevExpress.XtraWizard.WizardPage()
        Me.lcOptions = New DevExpress.XtraLayout.LayoutControl()
        Me.txtPortal = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.txtSurvey = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.cmdCreateSurvey = New DevExpress.XtraEditors.SimpleButton()
        Me.cboUseNoRealObservers = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootOptions = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpOptions = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemPortal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemSurvey = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerCreateSurvey = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.itemCreateSurvey = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemUseNoRealObservers = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerOptions = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_MappingArten = New DevExpress.XtraWizard.WizardPage()
        Me.lcMapping = New DevExpress.XtraLayout.LayoutControl()
        Me.DataGrid_ArtMapping = New NORNERIO.Standard.Controls.DevEx.GridEx()
        Me.rootMapping = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpMapping = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Login.SuspendLayout()
        CType(Me.lcLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcLogin.SuspendLayout()
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Options.SuspendLayout()
        CType(Me.lcOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcOptions.SuspendLayout()
        CType(Me.txtPortal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPortal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerCreateSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemCreateSurvey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemUseNoRealObservers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_MappingArten.SuspendLayout()
        CType(Me.lcMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMapping.SuspendLayout()
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMapping, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export zum Portal WerBeo."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_Login)
        Me.WizardControl.Controls.Add(Me.Page_Options)
        Me.WizardControl.Controls.Add(Me.Page_MappingArten)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_Login, Me.Page_Options, Me.Page_MappingArten})
        Me.WizardControl.Size = New System.Drawing.Size(700, 520)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Legen Sie fest, welche Beobachtungen exportiert werden."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(666, 353)
        Me.Page_Datenquelle.Text = "Datenquelle festlegen"
        '
        'lcDatenquelle
        '
        Me.lcDatenquelle.Controls.Add(Me.optFilter)
        Me.lcDatenquelle.Controls.Add(Me.optDataBase)
        Me.lcDatenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenquelle.Name = "lcDatenquelle"
        Me.lcDatenquelle.Root = Me.rootDatenquelle
        Me.lcDatenquelle.Size = New System.Drawing.Size(666, 353)
        Me.lcDatenquelle.TabIndex = 0
        Me.lcDatenquelle.Text = "lcDatenquelle"
        '
        'optFilter
        '
        Me.optFilter.AccessibleDescription = "Exportiert die Datensätze des aktuellen Filters."
        Me.optFilter.AccessibleName = "Aktueller Filter"
        Me.optFilter.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optFilter.EditValue = True
        Me.optFilter.Location = New System.Drawing.Point(26, 38)
        Me.optFilter.Name = "optFilter"
        Me.optFilter.Properties.Caption = "Aktueller &Filter"
        Me.optFilter.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optFilter.Properties.RadioGroupIndex = 1
        Me.optFilter.Size = New System.Drawing.Size(616, 20)
        Me.optFilter.StyleController = Me.lcDatenquelle
        Me.optFilter.TabIndex = 0
        '
        'optDataBase
        '
        Me.optDataBase.AccessibleDescription = "Exportiert alle Datensätze der Datenbank."
        Me.optDataBase.AccessibleName = "Gesamte Datenbank"
        Me.optDataBase.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
        Me.optDataBase.Location = New System.Drawing.Point(26, 63)
        Me.optDataBase.Name = "optDataBase"
        Me.optDataBase.Properties.Caption = "Gesamte &Datenbank"
        Me.optDataBase.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.optDataBase.Properties.RadioGroupIndex = 1
        Me.optDataBase.Size = New System.Drawing.Size(616, 20)
        Me.optDataBase.StyleController = Me.lcDatenquelle
        Me.optDataBase.TabIndex = 1
        '
        'rootDatenquelle
        '
        Me.rootDatenquelle.GroupBordersVisible = False
        Me.rootDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatenquelle.Name = "rootDatenquelle"
        Me.rootDatenquelle.Size = New System.Drawing.Size(666, 353)
        Me.rootDatenquelle.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemFilter, Me.itemDataBase, Me.leerDatenquelle})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(646, 333)
        Me.grpDatenquelle.Text = "Datenquelle"
        '
        'itemFilter
        '
        Me.itemFilter.Control = Me.optFilter
        Me.itemFilter.Location = New System.Drawing.Point(0, 0)
        Me.itemFilter.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemFilter.MinSize = New System.Drawing.Size(54, 25)
        Me.itemFilter.Name = "itemFilter"
        Me.itemFilter.Size = New System.Drawing.Size(622, 25)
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
        Me.itemDataBase.Size = New System.Drawing.Size(622, 25)
        Me.itemDataBase.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDataBase.TextVisible = False
        '
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 50)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(622, 258)
        '
        'Page_Login
        '
        Me.Page_Login.Controls.Add(Me.lcLogin)
        Me.Page_Login.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal WerBeo an."
        Me.Page_Login.Name = "Page_Login"
        Me.Page_Login.Size = New System.Drawing.Size(666, 353)
        Me.Page_Login.Text = "Zugangsdaten"
        '
        'lcLogin
        '
        Me.lcLogin.Controls.Add(Me.txtBenutzername)
        Me.lcLogin.Controls.Add(Me.txtPassword)
        Me.lcLogin.Controls.Add(Me.cboStoreLoginData)
        Me.lcLogin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcLogin.Location = New System.Drawing.Point(0, 0)
        Me.lcLogin.Name = "lcLogin"
        Me.lcLogin.Root = Me.rootLogin
        Me.lcLogin.Size = New System.Drawing.Size(666, 353)
        Me.lcLogin.TabIndex = 0
        Me.lcLogin.Text = "lcLogin"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.AccessibleDescription = "E-Mail-Adresse Ihres Zugangs zum Portal WerBeo."
        Me.txtBenutzername.AccessibleName = "E-Mail-Adresse"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.Location = New System.Drawing.Point(190, 38)
        Me.txtBenutzername.MaxLength = 0
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.SelectOnFocus = True
        Me.txtBenutzername.Size = New System.Drawing.Size(452, 21)
        Me.txtBenutzername.TabIndex = 0
        Me.txtBenutzername.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Kennwort Ihres Zugangs zum Portal WerBeo."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Location = New System.Drawing.Point(190, 63)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.SelectOnFocus = True
        Me.txtPassword.Size = New System.Drawing.Size(452, 21)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'cboStoreLoginData
        '
        Me.cboStoreLoginData.AccessibleDescription = "Merkt sich E-Mail-Adresse und Kennwort für den nächsten Export."
        Me.cboStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        Me.cboStoreLoginData.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboStoreLoginData.Location = New System.Drawing.Point(190, 88)
        Me.cboStoreLoginData.Name = "cboStoreLoginData"
        Me.cboStoreLoginData.SelectOnFocus = True
        Me.cboStoreLoginData.AllowedChars = ""
        Me.cboStoreLoginData.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboStoreLoginData.Size = New System.Drawing.Size(452, 20)
        Me.cboStoreLoginData.TabIndex = 2
        '
        'rootLogin
        '
        Me.rootLogin.GroupBordersVisible = False
        Me.rootLogin.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLogin})
        Me.rootLogin.Name = "rootLogin"
        Me.rootLogin.Size = New System.Drawing.Size(666, 353)
        Me.rootLogin.TextVisible = False
        '
        'grpLogin
        '
        Me.grpLogin.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBenutzername, Me.itemPassword, Me.itemStoreLoginData, Me.leerLogin})
        Me.grpLogin.Location = New System.Drawing.Point(0, 0)
        Me.grpLogin.Name = "grpLogin"
        Me.grpLogin.Size = New System.Drawing.Size(646, 333)
        Me.grpLogin.Text = "Zugangsdaten zum Portal WerBeo"
        '
        'itemBenutzername
        '
        Me.itemBenutzername.Control = Me.txtBenutzername
        Me.itemBenutzername.Location = New System.Drawing.Point(0, 0)
        Me.itemBenutzername.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBenutzername.MinSize = New System.Drawing.Size(54, 25)
        Me.itemBenutzername.Name = "itemBenutzername"
        Me.itemBenutzername.Size = New System.Drawing.Size(622, 25)
        Me.itemBenutzername.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBenutzername.Text = "&E-Mail-Adresse"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 25)
        Me.itemPassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPassword.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(622, 25)
        Me.itemPassword.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPassword.Text = "&Kennwort"
        '
        'itemStoreLoginData
        '
        Me.itemStoreLoginData.Control = Me.cboStoreLoginData
        Me.itemStoreLoginData.Location = New System.Drawing.Point(0, 50)
        Me.itemStoreLoginData.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemStoreLoginData.MinSize = New System.Drawing.Size(54, 25)
        Me.itemStoreLoginData.Name = "itemStoreLoginData"
        Me.itemStoreLoginData.Size = New System.Drawing.Size(622, 25)
        Me.itemStoreLoginData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStoreLoginData.Text = "Zugangsdaten &speichern"
        '
        'leerLogin
        '
        Me.leerLogin.AllowHotTrack = False
        Me.leerLogin.Location = New System.Drawing.Point(0, 75)
        Me.leerLogin.Name = "leerLogin"
        Me.leerLogin.Size = New System.Drawing.Size(622, 233)
        '
        'Page_Options
        '
        Me.Page_Options.Controls.Add(Me.lcOptions)
        Me.Page_Options.DescriptionText = "Legen Sie weitere Exportoptionen fest."
        Me.Page_Options.Name = "Page_Options"
        Me.Page_Options.Size = New System.Drawing.Size(666, 353)
        Me.Page_Options.Text = "Weitere Optionen"
        '
        'lcOptions
        '
        Me.lcOptions.Controls.Add(Me.txtPortal)
        Me.lcOptions.Controls.Add(Me.txtSurvey)
        Me.lcOptions.Controls.Add(Me.cmdCreateSurvey)
        Me.lcOptions.Controls.Add(Me.cboUseNoRealObservers)
        Me.lcOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcOptions.Location = New System.Drawing.Point(0, 0)
        Me.lcOptions.Name = "lcOptions"
        Me.lcOptions.Root = Me.rootOptions
        Me.lcOptions.Size = New System.Drawing.Size(666, 353)
        Me.lcOptions.TabIndex = 0
        Me.lcOptions.Text = "lcOptions"
        '
        'txtPortal
        '
        Me.txtPortal.AccessibleDescription = "Portal, in das die Beobachtungen übertragen werden."
        Me.txtPortal.AccessibleName = "Portal"
        Me.txtPortal.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtPortal.AllowedChars = ""
        Me.txtPortal.Location = New System.Drawing.Point(190, 38)
        Me.txtPortal.Name = "txtPortal"
        Me.txtPortal.SelectOnFocus = True
        Me.txtPortal.Size = New System.Drawing.Size(452, 21)
        Me.txtPortal.TabIndex = 0
        Me.txtPortal.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'txtSurvey
        '
        Me.txtSurvey.AccessibleDescription = "Projekt des Portals, dem die Beobachtungen zugeordnet werden."
        Me.txtSurvey.AccessibleName = "Projekt"
        Me.txtSurvey.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.txtSurvey.AllowedChars = ""
        Me.txtSurvey.Location = New System.Drawing.Point(190, 63)
        Me.txtSurvey.Name = "txtSurvey"
        Me.txtSurvey.SelectOnFocus = True
        Me.txtSurvey.Size = New System.Drawing.Size(452, 21)
        Me.txtSurvey.TabIndex = 1
        Me.txtSurvey.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        '
        'cmdCreateSurvey
        '
        Me.cmdCreateSurvey.AccessibleDescription = "Legt im gewählten Portal ein neues Projekt an."
        Me.cmdCreateSurvey.AccessibleName = "Neues Projekt hinzufügen"
        Me.cmdCreateSurvey.Location = New System.Drawing.Point(478, 88)
        Me.cmdCreateSurvey.Name = "cmdCreateSurvey"
        Me.cmdCreateSurvey.Size = New System.Drawing.Size(164, 22)
        Me.cmdCreateSurvey.StyleController = Me.lcOptions
        Me.cmdCreateSurvey.TabIndex = 2
        Me.cmdCreateSurvey.Text = "Neues Projekt &hinzufügen"
        '
        'cboUseNoRealObservers
        '
        Me.cboUseNoRealObservers.AccessibleDescription = "Überträgt Platzhalter statt der Namen der Beobachter."
        Me.cboUseNoRealObservers.AccessibleName = "Platzhalter anstatt Beobachternamen verwenden"
        Me.cboUseNoRealObservers.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboUseNoRealObservers.Location = New System.Drawing.Point(26, 115)
        Me.cboUseNoRealObservers.Name = "cboUseNoRealObservers"
        Me.cboUseNoRealObservers.SelectOnFocus = True
        Me.cboUseNoRealObservers.AllowedChars = ""
        Me.cboUseNoRealObservers.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDown
        Me.cboUseNoRealObservers.Size = New System.Drawing.Size(616, 20)
        Me.cboUseNoRealObservers.TabIndex = 3
        '
        'rootOptions
        '
        Me.rootOptions.GroupBordersVisible = False
        Me.rootOptions.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpOptions})
        Me.rootOptions.Name = "rootOptions"
        Me.rootOptions.Size = New System.Drawing.Size(666, 353)
        Me.rootOptions.TextVisible = False
        '
        'grpOptions
        '
        Me.grpOptions.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemPortal, Me.itemSurvey, Me.leerCreateSurvey, Me.itemCreateSurvey, Me.itemUseNoRealObservers, Me.leerOptions})
        Me.grpOptions.Location = New System.Drawing.Point(0, 0)
        Me.grpOptions.Name = "grpOptions"
        Me.grpOptions.Size = New System.Drawing.Size(646, 333)
        Me.grpOptions.Text = "Weitere Exportoptionen"
        '
        'itemPortal
        '
        Me.itemPortal.Control = Me.txtPortal
        Me.itemPortal.Location = New System.Drawing.Point(0, 0)
        Me.itemPortal.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPortal.MinSize = New System.Drawing.Size(54, 25)
        Me.itemPortal.Name = "itemPortal"
        Me.itemPortal.Size = New System.Drawing.Size(622, 25)
        Me.itemPortal.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemPortal.Text = "&Portal"
        '
        'itemSurvey
        '
        Me.itemSurvey.Control = Me.txtSurvey
        Me.itemSurvey.Location = New System.Drawing.Point(0, 25)
        Me.itemSurvey.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemSurvey.MinSize = New System.Drawing.Size(54, 25)
        Me.itemSurvey.Name = "itemSurvey"
        Me.itemSurvey.Size = New System.Drawing.Size(622, 25)
        Me.itemSurvey.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemSurvey.Text = "P&rojekt"
        '
        'leerCreateSurvey
        '
        Me.leerCreateSurvey.AllowHotTrack = False
        Me.leerCreateSurvey.Location = New System.Drawing.Point(0, 50)
        Me.leerCreateSurvey.Name = "leerCreateSurvey"
        Me.leerCreateSurvey.Size = New System.Drawing.Size(452, 27)
        '
        'itemCreateSurvey
        '
        Me.itemCreateSurvey.Control = Me.cmdCreateSurvey
        Me.itemCreateSurvey.Location = New System.Drawing.Point(452, 50)
        Me.itemCreateSurvey.MaxSize = New System.Drawing.Size(170, 27)
        Me.itemCreateSurvey.MinSize = New System.Drawing.Size(170, 27)
        Me.itemCreateSurvey.Name = "itemCreateSurvey"
        Me.itemCreateSurvey.Size = New System.Drawing.Size(170, 27)
        Me.itemCreateSurvey.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemCreateSurvey.TextVisible = False
        '
        'itemUseNoRealObservers
        '
        Me.itemUseNoRealObservers.Control = Me.cboUseNoRealObservers
        Me.itemUseNoRealObservers.Location = New System.Drawing.Point(0, 77)
        Me.itemUseNoRealObservers.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemUseNoRealObservers.MinSize = New System.Drawing.Size(54, 25)
        Me.itemUseNoRealObservers.Name = "itemUseNoRealObservers"
        Me.itemUseNoRealObservers.Size = New System.Drawing.Size(622, 25)
        Me.itemUseNoRealObservers.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemUseNoRealObservers.Text = "&Platzhalter statt Beobachternamen"
        '
        'leerOptions
        '
        Me.leerOptions.AllowHotTrack = False
        Me.leerOptions.Location = New System.Drawing.Point(0, 102)
        Me.leerOptions.Name = "leerOptions"
        Me.leerOptions.Size = New System.Drawing.Size(622, 206)
        '
        'Page_MappingArten
        '
        Me.Page_MappingArten.Controls.Add(Me.lcMapping)
        Me.Page_MappingArten.DescriptionText = "Prüfen Sie die Artenzuordnung und korrigieren Sie sie bei Bedarf."
        Me.Page_MappingArten.Name = "Page_MappingArten"
        Me.Page_MappingArten.Size = New System.Drawing.Size(666, 353)
        Me.Page_MappingArten.Text = "Artenzuordnung"
        '
        'lcMapping
        '
        Me.lcMapping.Controls.Add(Me.DataGrid_ArtMapping)
        Me.lcMapping.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMapping.Location = New System.Drawing.Point(0, 0)
        Me.lcMapping.Name = "lcMapping"
        Me.lcMapping.Root = Me.rootMapping
        Me.lcMapping.Size = New System.Drawing.Size(666, 353)
        Me.lcMapping.TabIndex = 0
        Me.lcMapping.Text = "lcMapping"
        '
        'DataGrid_ArtMapping
        '
        Me.DataGrid_ArtMapping.AccessibleDescription = "Zuordnung der Arten aus MultiBaseCS zu den Arten des Portals."
        Me.DataGrid_ArtMapping.AccessibleName = "Artenzuordnung"
        Me.DataGrid_ArtMapping.Location = New System.Drawing.Point(26, 66)
        Me.DataGrid_ArtMapping.Name = "DataGrid_ArtMapping"
        Me.DataGrid_ArtMapping.Size = New System.Drawing.Size(616, 259)
        Me.DataGrid_ArtMapping.TabIndex = 0
        '
        'rootMapping
        '
        Me.rootMapping.GroupBordersVisible = False
        Me.rootMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpMapping})
        Me.rootMapping.Name = "rootMapping"
        Me.rootMapping.Size = New System.Drawing.Size(666, 353)
        Me.rootMapping.TextVisible = False
        '
        'grpMapping
        '
        Me.grpMapping.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemGrid})
        Me.grpMapping.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.grpMapping.Location = New System.Drawing.Point(0, 0)
        Me.grpMapping.Name = "grpMapping"
        Me.grpMapping.Size = New System.Drawing.Size(646, 333)
        Me.grpMapping.Text = "Zugeordnete Arten"
        '
        'itemGrid
        '
        Me.itemGrid.Control = Me.DataGrid_ArtMapping
        Me.itemGrid.Location = New System.Drawing.Point(0, 0)
        Me.itemGrid.Name = "itemGrid"
        Me.itemGrid.Size = New System.Drawing.Size(622, 308)
        Me.itemGrid.TextVisible = False
        '
        'frmAssiExportWerbeo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 520)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportWerbeo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export in das Portal WerBeo"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.optFilter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDataBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Login.ResumeLayout(False)
        CType(Me.lcLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcLogin.ResumeLayout(False)
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Options.ResumeLayout(False)
        CType(Me.lcOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcOptions.ResumeLayout(False)
        CType(Me.txtPortal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPortal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerCreateSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemCreateSurvey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemUseNoRealObservers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.leerOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_MappingArten.ResumeLayout(False)
        CType(Me.lcMapping, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMapping.ResumeLayout(False)
        CType(Me.DataGrid_ArtMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMapping, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents optFilter As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBase As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemFilter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDataBase As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Login As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcLogin As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBenutzername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents cboStoreLoginData As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootLogin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpLogin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerLogin As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Options As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcOptions As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtPortal As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents txtSurvey As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents cmdCreateSurvey As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboUseNoRealObservers As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootOptions As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpOptions As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemPortal As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemSurvey As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerCreateSurvey As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemCreateSurvey As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemUseNoRealObservers As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerOptions As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_MappingArten As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcMapping As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents DataGrid_ArtMapping As NORNERIO.Standard.Controls.DevEx.GridEx
    Friend WithEvents rootMapping As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpMapping As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemGrid As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
