Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiExportOrnitho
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
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.rgDatenquelle = New DevExpress.XtraEditors.RadioGroup()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Datenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatenquelle = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerDatenquelle = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Login = New DevExpress.XtraWizard.WizardPage()
        Me.lcLogin = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBenutzername = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.cboStoreLoginData = New NORNERIO.Standard.Controls.DevEx.Eingabe()
        Me.rootLogin = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Login = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBenutzername = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemStoreLoginData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerLogin = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Filter_Aenderungsdatum = New DevExpress.XtraWizard.WizardPage()
        Me.lcAenderungsdatum = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDatumStart = New DevExpress.XtraEditors.DateEdit()
        Me.txtDatumEnde = New DevExpress.XtraEditors.DateEdit()
        Me.lblHinweisAenderungsdatum = New DevExpress.XtraEditors.LabelControl()
        Me.rootAenderungsdatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Filter_Aenderungsdatum = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatumStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemDatumEnde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisAenderungsdatum = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_Filter_Beobachter = New DevExpress.XtraWizard.WizardPage()
        Me.lcBeobachter = New DevExpress.XtraLayout.LayoutControl()
        Me.txtBeobachter = New NORNERIO.Standard.Controls.DevEx.FilterTextBox()
        Me.lblHinweisBeobachter = New DevExpress.XtraEditors.LabelControl()
        Me.rootBeobachter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Filter_Beobachter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.itemHinweisBeobachter = New DevExpress.XtraLayout.LayoutControlItem()
        Me.Page_NeuOderGeaenderte = New DevExpress.XtraWizard.WizardPage()
        Me.lcNeuOderGeaenderte = New DevExpress.XtraLayout.LayoutControl()
        Me.rgDatensaetze = New DevExpress.XtraEditors.RadioGroup()
        Me.rootNeuOderGeaenderte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_NeuOderGeaenderte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatensaetze = New DevExpress.XtraLayout.LayoutControlItem()
        Me.leerNeuOderGeaenderte = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Page_Finish = New DevExpress.XtraWizard.WizardPage()
        Me.lcFinish = New DevExpress.XtraLayout.LayoutControl()
        Me.txtDescription = New DevExpress.XtraRichEdit.RichEditControl()
        Me.rootFinish = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grp_Beobachter = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Login.SuspendLayout()
        CType(Me.lcLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcLogin.SuspendLayout()
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Login, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filter_Aenderungsdatum.SuspendLayout()
        CType(Me.lcAenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcAenderungsdatum.SuspendLayout()
        CType(Me.txtDatumStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatumEnde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootAenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisAenderungsdatum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Filter_Beobachter.SuspendLayout()
        CType(Me.lcBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcBeobachter.SuspendLayout()
        CType(Me.txtBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Filter_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemHinweisBeobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_NeuOderGeaenderte.SuspendLayout()
        CType(Me.lcNeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcNeuOderGeaenderte.SuspendLayout()
        CType(Me.rgDatensaetze.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootNeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatensaetze, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.leerNeuOderGeaenderte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Finish.SuspendLayout()
        CType(Me.lcFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFinish.SuspendLayout()
        CType(Me.rootFinish, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grp_Beobachter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export zum Portal ornitho.de."
        Me.WizardControl.AccessibleName = "Export-Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_Login)
        Me.WizardControl.Controls.Add(Me.Page_Filter_Aenderungsdatum)
        Me.WizardControl.Controls.Add(Me.Page_Filter_Beobachter)
        Me.WizardControl.Controls.Add(Me.Page_NeuOderGeaenderte)
        Me.WizardControl.Controls.Add(Me.Page_Finish)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_Login, Me.Page_Filter_Aenderungsdatum, Me.Page_Filter_Beobachter, Me.Page_NeuOderGeaenderte, Me.Page_Finish})
        Me.WizardControl.Size = New System.Drawing.Size(560, 420)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(526, 253)
        '
        'lcDatenquelle
        '
        Me.lcDatenquelle.Controls.Add(Me.rgDatenquelle)
        Me.lcDatenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenquelle.Name = "lcDatenquelle"
        Me.lcDatenquelle.Root = Me.rootDatenquelle
        Me.lcDatenquelle.Size = New System.Drawing.Size(526, 253)
        Me.lcDatenquelle.TabIndex = 0
        Me.lcDatenquelle.Text = "lcDatenquelle"
        '
        'rgDatenquelle
        '
        Me.rgDatenquelle.AccessibleDescription = "Legt fest, ob der Export die gesamte Datenbank oder den aktuellen Filter umfasst." &
    ""
        Me.rgDatenquelle.AccessibleName = "Datenquelle"
        Me.rgDatenquelle.EditValue = 0
        Me.rgDatenquelle.Location = New System.Drawing.Point(24, 44)
        Me.rgDatenquelle.Name = "rgDatenquelle"
        Me.rgDatenquelle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgDatenquelle.Properties.Appearance.Options.UseBackColor = True
        Me.rgDatenquelle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgDatenquelle.Properties.Columns = 1
        Me.rgDatenquelle.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Aktueller Filter"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&Gesamte Datenbank")})
        Me.rgDatenquelle.Size = New System.Drawing.Size(478, 185)
        Me.rgDatenquelle.StyleController = Me.lcDatenquelle
        Me.rgDatenquelle.TabIndex = 0
        '
        'rootDatenquelle
        '
        Me.rootDatenquelle.GroupBordersVisible = False
        Me.rootDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Datenquelle})
        Me.rootDatenquelle.Name = "rootDatenquelle"
        Me.rootDatenquelle.Size = New System.Drawing.Size(526, 253)
        Me.rootDatenquelle.TextVisible = False
        '
        'grp_Datenquelle
        '
        Me.grp_Datenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatenquelle, Me.leerDatenquelle})
        Me.grp_Datenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grp_Datenquelle.Name = "grp_Datenquelle"
        Me.grp_Datenquelle.Size = New System.Drawing.Size(506, 233)
        Me.grp_Datenquelle.Text = "Datenquelle"
        '
        'itemDatenquelle
        '
        Me.itemDatenquelle.Control = Me.rgDatenquelle
        Me.itemDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.itemDatenquelle.Name = "itemDatenquelle"
        Me.itemDatenquelle.Size = New System.Drawing.Size(482, 60)
        Me.itemDatenquelle.TextVisible = False
        '
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 60)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(482, 129)
        '
        'Page_Login
        '
        Me.Page_Login.Controls.Add(Me.lcLogin)
        Me.Page_Login.Name = "Page_Login"
        Me.Page_Login.Size = New System.Drawing.Size(526, 253)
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
        Me.lcLogin.Size = New System.Drawing.Size(526, 253)
        Me.lcLogin.TabIndex = 0
        Me.lcLogin.Text = "lcLogin"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.AccessibleDescription = "E-Mail-Adresse Ihres Zugangs zum Portal ornitho.de."
        Me.txtBenutzername.AccessibleName = "E-Mail-Adresse"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.IsReadOnly = False
        Me.txtBenutzername.Location = New System.Drawing.Point(140, 44)
        Me.txtBenutzername.MaxLength = 0
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.Size = New System.Drawing.Size(362, 21)
        Me.txtBenutzername.TabIndex = 0
        Me.txtBenutzername.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Kennwort Ihres Zugangs zum Portal ornitho.de."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Location = New System.Drawing.Point(140, 69)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(362, 21)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'cboStoreLoginData
        '
        Me.cboStoreLoginData.AccessibleDescription = "Merkt sich E-Mail-Adresse und Kennwort für den nächsten Aufruf."
        Me.cboStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        Me.cboStoreLoginData.Location = New System.Drawing.Point(140, 94)
        Me.cboStoreLoginData.Name = "cboStoreLoginData"
        Me.cboStoreLoginData.SelectOnFocus = True
        Me.cboStoreLoginData.AllowedChars = ""
        Me.cboStoreLoginData.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboStoreLoginData.Size = New System.Drawing.Size(362, 20)
        Me.cboStoreLoginData.TabIndex = 2
        '
        'rootLogin
        '
        Me.rootLogin.GroupBordersVisible = False
        Me.rootLogin.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Login})
        Me.rootLogin.Name = "rootLogin"
        Me.rootLogin.Size = New System.Drawing.Size(526, 253)
        Me.rootLogin.TextVisible = False
        '
        'grp_Login
        '
        Me.grp_Login.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBenutzername, Me.itemPassword, Me.itemStoreLoginData, Me.leerLogin})
        Me.grp_Login.Location = New System.Drawing.Point(0, 0)
        Me.grp_Login.Name = "grp_Login"
        Me.grp_Login.Size = New System.Drawing.Size(506, 233)
        Me.grp_Login.Text = "Zugangsdaten zum Portal ornitho.de"
        '
        'itemBenutzername
        '
        Me.itemBenutzername.Control = Me.txtBenutzername
        Me.itemBenutzername.Location = New System.Drawing.Point(0, 0)
        Me.itemBenutzername.Name = "itemBenutzername"
        Me.itemBenutzername.Size = New System.Drawing.Size(482, 25)
        Me.itemBenutzername.Text = "&E-Mail-Adresse"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(482, 25)
        Me.itemPassword.Text = "&Kennwort"
        '
        'itemStoreLoginData
        '
        Me.itemStoreLoginData.Control = Me.cboStoreLoginData
        Me.itemStoreLoginData.Location = New System.Drawing.Point(0, 50)
        Me.itemStoreLoginData.Name = "itemStoreLoginData"
        Me.itemStoreLoginData.Size = New System.Drawing.Size(482, 24)
        Me.itemStoreLoginData.Text = "Zugangsdaten &speichern"
        '
        'leerLogin
        '
        Me.leerLogin.AllowHotTrack = False
        Me.leerLogin.Location = New System.Drawing.Point(0, 74)
        Me.leerLogin.Name = "leerLogin"
        Me.leerLogin.Size = New System.Drawing.Size(482, 115)
        '
        'Page_Filter_Aenderungsdatum
        '
        Me.Page_Filter_Aenderungsdatum.Controls.Add(Me.lcAenderungsdatum)
        Me.Page_Filter_Aenderungsdatum.Name = "Page_Filter_Aenderungsdatum"
        Me.Page_Filter_Aenderungsdatum.Size = New System.Drawing.Size(526, 253)
        '
        'lcAenderungsdatum
        '
        Me.lcAenderungsdatum.Controls.Add(Me.txtDatumStart)
        Me.lcAenderungsdatum.Controls.Add(Me.txtDatumEnde)
        Me.lcAenderungsdatum.Controls.Add(Me.lblHinweisAenderungsdatum)
        Me.lcAenderungsdatum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcAenderungsdatum.Location = New System.Drawing.Point(0, 0)
        Me.lcAenderungsdatum.Name = "lcAenderungsdatum"
        Me.lcAenderungsdatum.Root = Me.rootAenderungsdatum
        Me.lcAenderungsdatum.Size = New System.Drawing.Size(526, 253)
        Me.lcAenderungsdatum.TabIndex = 0
        Me.lcAenderungsdatum.Text = "lcAenderungsdatum"
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleDescription = "Frühestes Änderungsdatum der zu exportierenden Beobachtungen."
        Me.txtDatumStart.AccessibleName = "ab Änderungsdatum"
        Me.txtDatumStart.EditValue = Nothing
        Me.txtDatumStart.Location = New System.Drawing.Point(140, 44)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumStart.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatumStart.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        Me.txtDatumStart.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatumStart.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumStart.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumStart.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumStart.Properties.MaxLength = 10
        Me.txtDatumStart.Properties.NullText = ""
        Me.txtDatumStart.Properties.ShowClear = True
        Me.txtDatumStart.Properties.ShowToday = True
        Me.txtDatumStart.Size = New System.Drawing.Size(362, 20)
        Me.txtDatumStart.StyleController = Me.lcAenderungsdatum
        Me.txtDatumStart.TabIndex = 0
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleDescription = "Spätestes Änderungsdatum der zu exportierenden Beobachtungen."
        Me.txtDatumEnde.AccessibleName = "bis Änderungsdatum"
        Me.txtDatumEnde.EditValue = Nothing
        Me.txtDatumEnde.Location = New System.Drawing.Point(140, 68)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtDatumEnde.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.Classic
        Me.txtDatumEnde.Properties.DisplayFormat.FormatString = "dd.MM.yyyy"
        Me.txtDatumEnde.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.txtDatumEnde.Properties.Mask.EditMask = "dd.MM.yyyy"
        Me.txtDatumEnde.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTime
        Me.txtDatumEnde.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.txtDatumEnde.Properties.MaxLength = 10
        Me.txtDatumEnde.Properties.NullText = ""
        Me.txtDatumEnde.Properties.ShowClear = True
        Me.txtDatumEnde.Properties.ShowToday = True
        Me.txtDatumEnde.Size = New System.Drawing.Size(362, 20)
        Me.txtDatumEnde.StyleController = Me.lcAenderungsdatum
        Me.txtDatumEnde.TabIndex = 1
        '
        'lblHinweisAenderungsdatum
        '
        Me.lblHinweisAenderungsdatum.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisAenderungsdatum.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisAenderungsdatum.Location = New System.Drawing.Point(24, 92)
        Me.lblHinweisAenderungsdatum.Name = "lblHinweisAenderungsdatum"
        Me.lblHinweisAenderungsdatum.Size = New System.Drawing.Size(478, 137)
        Me.lblHinweisAenderungsdatum.StyleController = Me.lcAenderungsdatum
        Me.lblHinweisAenderungsdatum.TabIndex = 2
        Me.lblHinweisAenderungsdatum.Text = "Hinweis:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Maßgebend ist an dieser S" &
    "telle das Änderungsdatum des Datensatzes. Dieses muss nicht mit dem Beobachtungsdatum übereinstimmen." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
    "Der zu exportierende Datumsbereich schließt das Startdatum und das Enddatum jeweils mit ein."
        '
        'rootAenderungsdatum
        '
        Me.rootAenderungsdatum.GroupBordersVisible = False
        Me.rootAenderungsdatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Filter_Aenderungsdatum})
        Me.rootAenderungsdatum.Name = "rootAenderungsdatum"
        Me.rootAenderungsdatum.Size = New System.Drawing.Size(526, 253)
        Me.rootAenderungsdatum.TextVisible = False
        '
        'grp_Filter_Aenderungsdatum
        '
        Me.grp_Filter_Aenderungsdatum.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatumStart, Me.itemDatumEnde, Me.itemHinweisAenderungsdatum})
        Me.grp_Filter_Aenderungsdatum.Location = New System.Drawing.Point(0, 0)
        Me.grp_Filter_Aenderungsdatum.Name = "grp_Filter_Aenderungsdatum"
        Me.grp_Filter_Aenderungsdatum.Size = New System.Drawing.Size(506, 233)
        Me.grp_Filter_Aenderungsdatum.Text = "Export einschränken nach Änderungsdatum"
        '
        'itemDatumStart
        '
        Me.itemDatumStart.Control = Me.txtDatumStart
        Me.itemDatumStart.Location = New System.Drawing.Point(0, 0)
        Me.itemDatumStart.Name = "itemDatumStart"
        Me.itemDatumStart.Size = New System.Drawing.Size(482, 24)
        Me.itemDatumStart.Text = "&ab Änderungsdatum"
        '
        'itemDatumEnde
        '
        Me.itemDatumEnde.Control = Me.txtDatumEnde
        Me.itemDatumEnde.Location = New System.Drawing.Point(0, 24)
        Me.itemDatumEnde.Name = "itemDatumEnde"
        Me.itemDatumEnde.Size = New System.Drawing.Size(482, 24)
        Me.itemDatumEnde.Text = "&bis Änderungsdatum"
        '
        'itemHinweisAenderungsdatum
        '
        Me.itemHinweisAenderungsdatum.Control = Me.lblHinweisAenderungsdatum
        Me.itemHinweisAenderungsdatum.Location = New System.Drawing.Point(0, 48)
        Me.itemHinweisAenderungsdatum.Name = "itemHinweisAenderungsdatum"
        Me.itemHinweisAenderungsdatum.Size = New System.Drawing.Size(482, 141)
        Me.itemHinweisAenderungsdatum.TextVisible = False
        '
        'Page_Filter_Beobachter
        '
        Me.Page_Filter_Beobachter.Controls.Add(Me.lcBeobachter)
        Me.Page_Filter_Beobachter.Name = "Page_Filter_Beobachter"
        Me.Page_Filter_Beobachter.Size = New System.Drawing.Size(526, 253)
        '
        'lcBeobachter
        '
        Me.lcBeobachter.Controls.Add(Me.txtBeobachter)
        Me.lcBeobachter.Controls.Add(Me.lblHinweisBeobachter)
        Me.lcBeobachter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.lcBeobachter.Name = "lcBeobachter"
        Me.lcBeobachter.Root = Me.rootBeobachter
        Me.lcBeobachter.Size = New System.Drawing.Size(526, 253)
        Me.lcBeobachter.TabIndex = 0
        Me.lcBeobachter.Text = "lcBeobachter"
        '
        'txtBeobachter
        '
        Me.txtBeobachter.AccessibleDescription = "Beobachter, dessen Beobachtungen exportiert werden."
        Me.txtBeobachter.AccessibleName = "Beobachter"
        Me.txtBeobachter.Location = New System.Drawing.Point(140, 44)
        Me.txtBeobachter.Name = "txtBeobachter"
        Me.txtBeobachter.Size = New System.Drawing.Size(362, 21)
        Me.txtBeobachter.TabIndex = 0
        Me.txtBeobachter.Type = NORNERIO.Standard.Controls.DevEx.FilterTextBox.eType.Text
        '
        'lblHinweisBeobachter
        '
        Me.lblHinweisBeobachter.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHinweisBeobachter.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHinweisBeobachter.Location = New System.Drawing.Point(24, 69)
        Me.lblHinweisBeobachter.Name = "lblHinweisBeobachter"
        Me.lblHinweisBeobachter.Size = New System.Drawing.Size(478, 160)
        Me.lblHinweisBeobachter.StyleController = Me.lcBeobachter
        Me.lblHinweisBeobachter.TabIndex = 1
        Me.lblHinweisBeobachter.Text = "Wichtiger Hinweis:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
    "Wählen Sie über diese Auswahl Ihre eigenen Beobachtungen aus. Sämtliche Beobachtungen werden Ih" &
    "rem persönlichen Ornitho.de-Zugang und Ihrem dort hinterlegten Beobachternamen zugeordnet."
        '
        'rootBeobachter
        '
        Me.rootBeobachter.GroupBordersVisible = False
        Me.rootBeobachter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Filter_Beobachter})
        Me.rootBeobachter.Name = "rootBeobachter"
        Me.rootBeobachter.Size = New System.Drawing.Size(526, 253)
        Me.rootBeobachter.TextVisible = False
        '
        'grp_Filter_Beobachter
        '
        Me.grp_Filter_Beobachter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBeobachter, Me.itemHinweisBeobachter})
        Me.grp_Filter_Beobachter.Location = New System.Drawing.Point(0, 0)
        Me.grp_Filter_Beobachter.Name = "grp_Filter_Beobachter"
        Me.grp_Filter_Beobachter.Size = New System.Drawing.Size(506, 233)
        Me.grp_Filter_Beobachter.Text = "Export einschränken nach Beobachter"
        '
        'itemBeobachter
        '
        Me.itemBeobachter.Control = Me.txtBeobachter
        Me.itemBeobachter.Location = New System.Drawing.Point(0, 0)
        Me.itemBeobachter.Name = "itemBeobachter"
        Me.itemBeobachter.Size = New System.Drawing.Size(482, 25)
        Me.itemBeobachter.Text = "&Beobachter"
        '
        'itemHinweisBeobachter
        '
        Me.itemHinweisBeobachter.Control = Me.lblHinweisBeobachter
        Me.itemHinweisBeobachter.Location = New System.Drawing.Point(0, 25)
        Me.itemHinweisBeobachter.Name = "itemHinweisBeobachter"
        Me.itemHinweisBeobachter.Size = New System.Drawing.Size(482, 164)
        Me.itemHinweisBeobachter.TextVisible = False
        '
        'Page_NeuOderGeaenderte
        '
        Me.Page_NeuOderGeaenderte.Controls.Add(Me.lcNeuOderGeaenderte)
        Me.Page_NeuOderGeaenderte.Name = "Page_NeuOderGeaenderte"
        Me.Page_NeuOderGeaenderte.Size = New System.Drawing.Size(526, 253)
        '
        'lcNeuOderGeaenderte
        '
        Me.lcNeuOderGeaenderte.Controls.Add(Me.rgDatensaetze)
        Me.lcNeuOderGeaenderte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcNeuOderGeaenderte.Location = New System.Drawing.Point(0, 0)
        Me.lcNeuOderGeaenderte.Name = "lcNeuOderGeaenderte"
        Me.lcNeuOderGeaenderte.Root = Me.rootNeuOderGeaenderte
        Me.lcNeuOderGeaenderte.Size = New System.Drawing.Size(526, 253)
        Me.lcNeuOderGeaenderte.TabIndex = 0
        Me.lcNeuOderGeaenderte.Text = "lcNeuOderGeaenderte"
        '
        'rgDatensaetze
        '
        Me.rgDatensaetze.AccessibleDescription = "Legt fest, ob nur neue oder auch geänderte Datensätze exportiert werden."
        Me.rgDatensaetze.AccessibleName = "Umfang der Datensätze"
        Me.rgDatensaetze.EditValue = 0
        Me.rgDatensaetze.Location = New System.Drawing.Point(24, 44)
        Me.rgDatensaetze.Name = "rgDatensaetze"
        Me.rgDatensaetze.Properties.Columns = 1
        Me.rgDatensaetze.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "nur &neue Datensätze"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "neue und &geänderte Datensätze")})
        Me.rgDatensaetze.Size = New System.Drawing.Size(478, 185)
        Me.rgDatensaetze.StyleController = Me.lcNeuOderGeaenderte
        Me.rgDatensaetze.TabIndex = 0
        '
        'rootNeuOderGeaenderte
        '
        Me.rootNeuOderGeaenderte.GroupBordersVisible = False
        Me.rootNeuOderGeaenderte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_NeuOderGeaenderte})
        Me.rootNeuOderGeaenderte.Name = "rootNeuOderGeaenderte"
        Me.rootNeuOderGeaenderte.Size = New System.Drawing.Size(526, 253)
        Me.rootNeuOderGeaenderte.TextVisible = False
        '
        'grp_NeuOderGeaenderte
        '
        Me.grp_NeuOderGeaenderte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatensaetze, Me.leerNeuOderGeaenderte})
        Me.grp_NeuOderGeaenderte.Location = New System.Drawing.Point(0, 0)
        Me.grp_NeuOderGeaenderte.Name = "grp_NeuOderGeaenderte"
        Me.grp_NeuOderGeaenderte.Size = New System.Drawing.Size(506, 233)
        Me.grp_NeuOderGeaenderte.Text = "Neue oder neue und geänderte Datensätze exportieren"
        '
        'itemDatensaetze
        '
        Me.itemDatensaetze.Control = Me.rgDatensaetze
        Me.itemDatensaetze.Location = New System.Drawing.Point(0, 0)
        Me.itemDatensaetze.Name = "itemDatensaetze"
        Me.itemDatensaetze.Size = New System.Drawing.Size(482, 60)
        Me.itemDatensaetze.TextVisible = False
        '
        'leerNeuOderGeaenderte
        '
        Me.leerNeuOderGeaenderte.AllowHotTrack = False
        Me.leerNeuOderGeaenderte.Location = New System.Drawing.Point(0, 60)
        Me.leerNeuOderGeaenderte.Name = "leerNeuOderGeaenderte"
        Me.leerNeuOderGeaenderte.Size = New System.Drawing.Size(482, 129)
        '
        'Page_Finish
        '
        Me.Page_Finish.Controls.Add(Me.lcFinish)
        Me.Page_Finish.Name = "Page_Finish"
        Me.Page_Finish.Size = New System.Drawing.Size(526, 253)
        '
        'lcFinish
        '
        Me.lcFinish.Controls.Add(Me.txtDescription)
        Me.lcFinish.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFinish.Location = New System.Drawing.Point(0, 0)
        Me.lcFinish.Name = "lcFinish"
        Me.lcFinish.Root = Me.rootFinish
        Me.lcFinish.Size = New System.Drawing.Size(526, 253)
        Me.lcFinish.TabIndex = 0
        Me.lcFinish.Text = "lcFinish"
        '
        'txtDescription
        '
        Me.txtDescription.AccessibleDescription = "Hinweise zum Export, mit Verweis auf die Online-Hilfe."
        Me.txtDescription.AccessibleName = "Hinweise"
        Me.txtDescription.Location = New System.Drawing.Point(24, 44)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.Size = New System.Drawing.Size(478, 185)
        Me.txtDescription.TabIndex = 0
        '
        'rootFinish
        '
        Me.rootFinish.GroupBordersVisible = False
        Me.rootFinish.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grp_Beobachter})
        Me.rootFinish.Name = "rootFinish"
        Me.rootFinish.Size = New System.Drawing.Size(526, 253)
        Me.rootFinish.TextVisible = False
        '
        'grp_Beobachter
        '
        Me.grp_Beobachter.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDescription})
        Me.grp_Beobachter.Location = New System.Drawing.Point(0, 0)
        Me.grp_Beobachter.Name = "grp_Beobachter"
        Me.grp_Beobachter.Size = New System.Drawing.Size(506, 233)
        Me.grp_Beobachter.Text = "Hinweise für den Export zum Portal ornitho.de"
        '
        'itemDescription
        '
        Me.itemDescription.Control = Me.txtDescription
        Me.itemDescription.Location = New System.Drawing.Point(0, 0)
        Me.itemDescription.Name = "itemDescription"
        Me.itemDescription.Size = New System.Drawing.Size(482, 189)
        Me.itemDescription.TextVisible = False
        '
        'frmAssiExportOrnitho
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportOrnitho"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export in das Portal ornitho.de"
        CType(Me.itemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootFinish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFinish.ResumeLayout(False)
        CType(Me.lcFinish, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Finish.ResumeLayout(False)
        CType(Me.leerNeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatensaetze, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_NeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootNeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgDatensaetze.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcNeuOderGeaenderte.ResumeLayout(False)
        CType(Me.lcNeuOderGeaenderte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_NeuOderGeaenderte.ResumeLayout(False)
        CType(Me.itemHinweisBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Filter_Beobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcBeobachter.ResumeLayout(False)
        CType(Me.lcBeobachter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filter_Beobachter.ResumeLayout(False)
        CType(Me.itemHinweisAenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumEnde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatumStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Filter_Aenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootAenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumEnde.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatumStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcAenderungsdatum.ResumeLayout(False)
        CType(Me.lcAenderungsdatum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Filter_Aenderungsdatum.ResumeLayout(False)
        CType(Me.leerLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemStoreLoginData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Login, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBenutzername, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcLogin.ResumeLayout(False)
        CType(Me.lcLogin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Login.ResumeLayout(False)
        CType(Me.leerDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grp_Datenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page_Datenquelle.ResumeLayout(False)
        Me.WizardControl.ResumeLayout(False)
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents WizardControl As NORNERIO.Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgDatenquelle As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Datenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatenquelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Login As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcLogin As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBenutzername As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents cboStoreLoginData As NORNERIO.Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootLogin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Login As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerLogin As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Filter_Aenderungsdatum As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcAenderungsdatum As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDatumStart As DevExpress.XtraEditors.DateEdit
    Friend WithEvents txtDatumEnde As DevExpress.XtraEditors.DateEdit
    Friend WithEvents lblHinweisAenderungsdatum As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootAenderungsdatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Filter_Aenderungsdatum As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatumStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatumEnde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisAenderungsdatum As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_Filter_Beobachter As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcBeobachter As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBeobachter As NORNERIO.Standard.Controls.DevEx.FilterTextBox
    Friend WithEvents lblHinweisBeobachter As DevExpress.XtraEditors.LabelControl
    Friend WithEvents rootBeobachter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Filter_Beobachter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemHinweisBeobachter As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Page_NeuOderGeaenderte As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcNeuOderGeaenderte As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgDatensaetze As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rootNeuOderGeaenderte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_NeuOderGeaenderte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatensaetze As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerNeuOderGeaenderte As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Finish As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcFinish As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtDescription As DevExpress.XtraRichEdit.RichEditControl
    Friend WithEvents rootFinish As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grp_Beobachter As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDescription As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
