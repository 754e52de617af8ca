Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAssiExportColeoweb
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
        Me.components = New System.ComponentModel.Container()
        Me.WizardControl = New NORNERIO.Standard.Controls.DevEx.WizardEx()
        Me.Page_Datenquelle = New DevExpress.XtraWizard.WizardPage()
        Me.lcDatenquelle = New DevExpress.XtraLayout.LayoutControl()
        Me.rgDatenquelle = New DevExpress.XtraEditors.RadioGroup()
        Me.rootDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.grpDatenquelle = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.itemDatenquelle = New DevExpress.XtraLayout.LayoutControlItem()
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
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        Me.Page_Datenquelle.SuspendLayout()
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcDatenquelle.SuspendLayout()
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.AccessibleDescription = "Assistent für den Export zum Portal coleokat.de."
        Me.WizardControl.AccessibleName = "Assistent"
        Me.WizardControl.Controls.Add(Me.Page_Datenquelle)
        Me.WizardControl.Controls.Add(Me.Page_Login)
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.Page_Datenquelle, Me.Page_Login})
        Me.WizardControl.Size = New System.Drawing.Size(634, 408)
        Me.WizardControl.TabIndex = 0
        '
        'Page_Datenquelle
        '
        Me.Page_Datenquelle.Controls.Add(Me.lcDatenquelle)
        Me.Page_Datenquelle.DescriptionText = "Legen Sie fest, welche Beobachtungen exportiert werden."
        Me.Page_Datenquelle.Name = "Page_Datenquelle"
        Me.Page_Datenquelle.Size = New System.Drawing.Size(600, 241)
        Me.Page_Datenquelle.Text = "Datenquelle festlegen"
        '
        'lcDatenquelle
        '
        Me.lcDatenquelle.Controls.Add(Me.rgDatenquelle)
        Me.lcDatenquelle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.lcDatenquelle.Name = "lcDatenquelle"
        Me.lcDatenquelle.Root = Me.rootDatenquelle
        Me.lcDatenquelle.Size = New System.Drawing.Size(600, 241)
        Me.lcDatenquelle.TabIndex = 0
        Me.lcDatenquelle.Text = "lcDatenquelle"
        '
        'rgDatenquelle
        '
        Me.rgDatenquelle.AccessibleDescription = "Legt fest, ob der Export die gesamte Datenbank oder den aktuellen Filter umfasst." &
    ""
        Me.rgDatenquelle.AccessibleName = "Datenquelle"
        Me.rgDatenquelle.EditValue = 0
        Me.rgDatenquelle.Location = New System.Drawing.Point(26, 38)
        Me.rgDatenquelle.Name = "rgDatenquelle"
        Me.rgDatenquelle.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgDatenquelle.Properties.Appearance.Options.UseBackColor = True
        Me.rgDatenquelle.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgDatenquelle.Properties.Columns = 1
        Me.rgDatenquelle.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "&Aktueller Filter"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "&Gesamte Datenbank")})
        Me.rgDatenquelle.Size = New System.Drawing.Size(548, 56)
        Me.rgDatenquelle.StyleController = Me.lcDatenquelle
        Me.rgDatenquelle.TabIndex = 0
        '
        'rootDatenquelle
        '
        Me.rootDatenquelle.GroupBordersVisible = False
        Me.rootDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpDatenquelle})
        Me.rootDatenquelle.Name = "rootDatenquelle"
        Me.rootDatenquelle.Size = New System.Drawing.Size(600, 241)
        Me.rootDatenquelle.TextVisible = False
        '
        'grpDatenquelle
        '
        Me.grpDatenquelle.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemDatenquelle, Me.leerDatenquelle})
        Me.grpDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.grpDatenquelle.Name = "grpDatenquelle"
        Me.grpDatenquelle.Size = New System.Drawing.Size(580, 221)
        Me.grpDatenquelle.Text = "Datenquelle"
        '
        'itemDatenquelle
        '
        Me.itemDatenquelle.Control = Me.rgDatenquelle
        Me.itemDatenquelle.Location = New System.Drawing.Point(0, 0)
        Me.itemDatenquelle.MaxSize = New System.Drawing.Size(0, 60)
        Me.itemDatenquelle.MinSize = New System.Drawing.Size(54, 60)
        Me.itemDatenquelle.Name = "itemDatenquelle"
        Me.itemDatenquelle.Size = New System.Drawing.Size(556, 60)
        Me.itemDatenquelle.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemDatenquelle.TextVisible = False
        '
        'leerDatenquelle
        '
        Me.leerDatenquelle.AllowHotTrack = False
        Me.leerDatenquelle.Location = New System.Drawing.Point(0, 60)
        Me.leerDatenquelle.Name = "leerDatenquelle"
        Me.leerDatenquelle.Size = New System.Drawing.Size(556, 138)
        '
        'Page_Login
        '
        Me.Page_Login.Controls.Add(Me.lcLogin)
        Me.Page_Login.DescriptionText = "Geben Sie Ihre Zugangsdaten zum Portal coleokat.de an."
        Me.Page_Login.Name = "Page_Login"
        Me.Page_Login.Size = New System.Drawing.Size(600, 241)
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
        Me.lcLogin.Size = New System.Drawing.Size(600, 241)
        Me.lcLogin.TabIndex = 0
        Me.lcLogin.Text = "lcLogin"
        '
        'txtBenutzername
        '
        Me.txtBenutzername.AccessibleDescription = "Benutzername Ihres Zugangs zum Portal coleokat.de."
        Me.txtBenutzername.AccessibleName = "Benutzername"
        Me.txtBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtBenutzername.AllowedChars = ""
        Me.txtBenutzername.IsReadOnly = False
        Me.txtBenutzername.Location = New System.Drawing.Point(136, 38)
        Me.txtBenutzername.MaxLength = 0
        Me.txtBenutzername.Name = "txtBenutzername"
        Me.txtBenutzername.Size = New System.Drawing.Size(438, 21)
        Me.txtBenutzername.TabIndex = 0
        Me.txtBenutzername.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = "Kennwort Ihres Zugangs zum Portal coleokat.de."
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Location = New System.Drawing.Point(136, 63)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(438, 21)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'cboStoreLoginData
        '
        Me.cboStoreLoginData.AccessibleDescription = "Merkt sich Benutzername und Kennwort für den nächsten Aufruf."
        Me.cboStoreLoginData.AccessibleName = "Zugangsdaten speichern"
        Me.cboStoreLoginData.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.cboStoreLoginData.Location = New System.Drawing.Point(136, 88)
        Me.cboStoreLoginData.Name = "cboStoreLoginData"
        Me.cboStoreLoginData.SelectOnFocus = True
        Me.cboStoreLoginData.AllowedChars = ""
        Me.cboStoreLoginData.Type = NORNERIO.Standard.Controls.DevEx.Eingabe.eType.DropDownList
        Me.cboStoreLoginData.Size = New System.Drawing.Size(438, 20)
        Me.cboStoreLoginData.TabIndex = 2
        '
        'rootLogin
        '
        Me.rootLogin.GroupBordersVisible = False
        Me.rootLogin.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.grpLogin})
        Me.rootLogin.Name = "rootLogin"
        Me.rootLogin.Size = New System.Drawing.Size(600, 241)
        Me.rootLogin.TextVisible = False
        '
        'grpLogin
        '
        Me.grpLogin.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.itemBenutzername, Me.itemPassword, Me.itemStoreLoginData, Me.leerLogin})
        Me.grpLogin.Location = New System.Drawing.Point(0, 0)
        Me.grpLogin.Name = "grpLogin"
        Me.grpLogin.Size = New System.Drawing.Size(580, 221)
        Me.grpLogin.Text = "Zugangsdaten zum Portal coleokat.de"
        '
        'itemBenutzername
        '
        Me.itemBenutzername.Control = Me.txtBenutzername
        Me.itemBenutzername.Location = New System.Drawing.Point(0, 0)
        Me.itemBenutzername.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemBenutzername.MinSize = New System.Drawing.Size(136, 25)
        Me.itemBenutzername.Name = "itemBenutzername"
        Me.itemBenutzername.Size = New System.Drawing.Size(556, 25)
        Me.itemBenutzername.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemBenutzername.Text = "&Benutzername"
        '
        'itemPassword
        '
        Me.itemPassword.Control = Me.txtPassword
        Me.itemPassword.Location = New System.Drawing.Point(0, 25)
        Me.itemPassword.MaxSize = New System.Drawing.Size(0, 25)
        Me.itemPassword.MinSize = New System.Drawing.Size(136, 25)
        Me.itemPassword.Name = "itemPassword"
        Me.itemPassword.Size = New System.Drawing.Size(556, 25)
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
        Me.itemStoreLoginData.Size = New System.Drawing.Size(556, 25)
        Me.itemStoreLoginData.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.itemStoreLoginData.Text = "Zugangsdaten &speichern"
        '
        'leerLogin
        '
        Me.leerLogin.AllowHotTrack = False
        Me.leerLogin.Location = New System.Drawing.Point(0, 75)
        Me.leerLogin.Name = "leerLogin"
        Me.leerLogin.Size = New System.Drawing.Size(556, 123)
        '
        'frmAssiExportColeoweb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(634, 408)
        Me.Controls.Add(Me.WizardControl)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiExportColeoweb"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Export in das Portal coleokat.de"
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl.ResumeLayout(False)
        Me.Page_Datenquelle.ResumeLayout(False)
        CType(Me.lcDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcDatenquelle.ResumeLayout(False)
        CType(Me.rgDatenquelle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rootDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.itemDatenquelle, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WizardControl As Standard.Controls.DevEx.WizardEx
    Friend WithEvents Page_Datenquelle As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcDatenquelle As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgDatenquelle As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents rootDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpDatenquelle As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemDatenquelle As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerDatenquelle As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Page_Login As DevExpress.XtraWizard.WizardPage
    Friend WithEvents lcLogin As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtBenutzername As Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As Standard.Controls.DevEx.EingabePassword
    Friend WithEvents cboStoreLoginData As Standard.Controls.DevEx.Eingabe
    Friend WithEvents rootLogin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents grpLogin As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemStoreLoginData As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents leerLogin As DevExpress.XtraLayout.EmptySpaceItem
End Class
End Namespace
