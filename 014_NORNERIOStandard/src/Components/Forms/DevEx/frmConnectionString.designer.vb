Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConnectionString
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooterDev()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.txtUsername = New DevExpress.XtraEditors.TextEdit()
        Me.cmdGetConnectionString = New DevExpress.XtraEditors.SimpleButton()
        Me.cmdCheckData = New DevExpress.XtraEditors.SimpleButton()
        Me.txtConnectionStringEncrypted = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtConnectionString = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtInitialCatalog = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboCredentials = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtDatasource = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.cboDataBaseType = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemAuthTyp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemHost = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDB = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemPassword = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConnectionStringEncrypted, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConnectionString, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInitialCatalog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCredentials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDatasource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDataBaseType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAuthTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemHost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "OK (verschlüsselt)"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 293)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(646, 38)
        Me.FormFooter.TabIndex = 1
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.txtUsername)
        Me.LayoutControl.Controls.Add(Me.cmdGetConnectionString)
        Me.LayoutControl.Controls.Add(Me.cmdCheckData)
        Me.LayoutControl.Controls.Add(Me.txtConnectionStringEncrypted)
        Me.LayoutControl.Controls.Add(Me.txtConnectionString)
        Me.LayoutControl.Controls.Add(Me.txtPassword)
        Me.LayoutControl.Controls.Add(Me.txtInitialCatalog)
        Me.LayoutControl.Controls.Add(Me.cboCredentials)
        Me.LayoutControl.Controls.Add(Me.txtDatasource)
        Me.LayoutControl.Controls.Add(Me.cboDataBaseType)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(2938, 176, 650, 538)
        Me.LayoutControl.Root = Me.Root
        Me.LayoutControl.Size = New System.Drawing.Size(646, 293)
        Me.LayoutControl.TabIndex = 8
        Me.LayoutControl.Text = "LayoutControl1"
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(183, 133)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(451, 20)
        Me.txtUsername.StyleController = Me.LayoutControl
        Me.txtUsername.TabIndex = 11
        '
        'cmdGetConnectionString
        '
        Me.cmdGetConnectionString.Location = New System.Drawing.Point(183, 233)
        Me.cmdGetConnectionString.Name = "cmdGetConnectionString"
        Me.cmdGetConnectionString.Size = New System.Drawing.Size(451, 22)
        Me.cmdGetConnectionString.StyleController = Me.LayoutControl
        Me.cmdGetConnectionString.TabIndex = 9
        Me.cmdGetConnectionString.Text = "Connection-String erzeugen"
        '
        'cmdCheckData
        '
        Me.cmdCheckData.Location = New System.Drawing.Point(183, 259)
        Me.cmdCheckData.Name = "cmdCheckData"
        Me.cmdCheckData.Size = New System.Drawing.Size(451, 22)
        Me.cmdCheckData.StyleController = Me.LayoutControl
        Me.cmdCheckData.TabIndex = 10
        Me.cmdCheckData.Text = "Verbindung testen"
        '
        'txtConnectionStringEncrypted
        '
        Me.txtConnectionStringEncrypted.AccessibleDescriptionLabel = ""
        Me.txtConnectionStringEncrypted.AccessibleDescriptionTextBox = ""
        Me.txtConnectionStringEncrypted.AccessibleNameLabel = ""
        Me.txtConnectionStringEncrypted.AccessibleNameTextBox = ""
        Me.txtConnectionStringEncrypted.AllowedChars = ""
        Me.txtConnectionStringEncrypted.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionStringEncrypted.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtConnectionStringEncrypted.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtConnectionStringEncrypted.IsLabelBold = False
        Me.txtConnectionStringEncrypted.IsLabelVisible = False
        Me.txtConnectionStringEncrypted.IsReadOnly = True
        Me.txtConnectionStringEncrypted.Label = "Connection-String (verschlüsselt)"
        Me.txtConnectionStringEncrypted.LabelWidth = 180
        Me.txtConnectionStringEncrypted.Location = New System.Drawing.Point(183, 207)
        Me.txtConnectionStringEncrypted.MaxLength = 0
        Me.txtConnectionStringEncrypted.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtConnectionStringEncrypted.Name = "txtConnectionStringEncrypted"
        Me.txtConnectionStringEncrypted.Size = New System.Drawing.Size(451, 21)
        Me.txtConnectionStringEncrypted.TabIndex = 8
        Me.txtConnectionStringEncrypted.Value = ""
        '
        'txtConnectionString
        '
        Me.txtConnectionString.AccessibleDescriptionLabel = ""
        Me.txtConnectionString.AccessibleDescriptionTextBox = ""
        Me.txtConnectionString.AccessibleNameLabel = ""
        Me.txtConnectionString.AccessibleNameTextBox = ""
        Me.txtConnectionString.AllowedChars = ""
        Me.txtConnectionString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectionString.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtConnectionString.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtConnectionString.IsLabelBold = False
        Me.txtConnectionString.IsLabelVisible = False
        Me.txtConnectionString.IsReadOnly = True
        Me.txtConnectionString.Label = "Connection-String"
        Me.txtConnectionString.LabelWidth = 180
        Me.txtConnectionString.Location = New System.Drawing.Point(183, 182)
        Me.txtConnectionString.MaxLength = 0
        Me.txtConnectionString.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtConnectionString.Name = "txtConnectionString"
        Me.txtConnectionString.Size = New System.Drawing.Size(451, 21)
        Me.txtConnectionString.TabIndex = 7
        Me.txtConnectionString.Value = ""
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleDescription = ""
        Me.txtPassword.AccessibleName = ""
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = False
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Label = "Passwort"
        Me.txtPassword.LabelWidth = 180
        Me.txtPassword.Location = New System.Drawing.Point(183, 157)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(451, 22)
        Me.txtPassword.TabIndex = 6
        Me.txtPassword.Value = ""
        '
        'txtInitialCatalog
        '
        Me.txtInitialCatalog.AccessibleDescriptionLabel = ""
        Me.txtInitialCatalog.AccessibleDescriptionTextBox = ""
        Me.txtInitialCatalog.AccessibleNameLabel = ""
        Me.txtInitialCatalog.AccessibleNameTextBox = ""
        Me.txtInitialCatalog.AllowedChars = ""
        Me.txtInitialCatalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInitialCatalog.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtInitialCatalog.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtInitialCatalog.IsLabelBold = False
        Me.txtInitialCatalog.IsLabelVisible = False
        Me.txtInitialCatalog.IsReadOnly = True
        Me.txtInitialCatalog.Label = "Datenbank"
        Me.txtInitialCatalog.LabelWidth = 180
        Me.txtInitialCatalog.Location = New System.Drawing.Point(183, 108)
        Me.txtInitialCatalog.MaxLength = 0
        Me.txtInitialCatalog.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtInitialCatalog.Name = "txtInitialCatalog"
        Me.txtInitialCatalog.Size = New System.Drawing.Size(451, 21)
        Me.txtInitialCatalog.TabIndex = 4
        Me.txtInitialCatalog.Value = ""
        '
        'cboCredentials
        '
        Me.cboCredentials.AccessibleDescriptionComboBox = ""
        Me.cboCredentials.AccessibleDescriptionLabel = ""
        Me.cboCredentials.AccessibleNameComboBox = ""
        Me.cboCredentials.AccessibleNameLabel = ""
        Me.cboCredentials.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCredentials.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboCredentials.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboCredentials.IsLabelBold = False
        Me.cboCredentials.IsLabelVisible = False
        Me.cboCredentials.IsReadOnly = True
        Me.cboCredentials.Label = "Zugangsdaten"
        Me.cboCredentials.LabelWidth = 180
        Me.cboCredentials.Location = New System.Drawing.Point(183, 58)
        Me.cboCredentials.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboCredentials.Name = "cboCredentials"
        Me.cboCredentials.Size = New System.Drawing.Size(451, 21)
        Me.cboCredentials.TabIndex = 2
        Me.cboCredentials.Value = ""
        '
        'txtDatasource
        '
        Me.txtDatasource.AccessibleDescriptionLabel = ""
        Me.txtDatasource.AccessibleDescriptionTextBox = ""
        Me.txtDatasource.AccessibleNameLabel = ""
        Me.txtDatasource.AccessibleNameTextBox = ""
        Me.txtDatasource.AllowedChars = ""
        Me.txtDatasource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDatasource.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatasource.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtDatasource.IsLabelBold = False
        Me.txtDatasource.IsLabelVisible = False
        Me.txtDatasource.IsReadOnly = True
        Me.txtDatasource.Label = "Datenquelle / Host"
        Me.txtDatasource.LabelWidth = 180
        Me.txtDatasource.Location = New System.Drawing.Point(183, 83)
        Me.txtDatasource.MaxLength = 0
        Me.txtDatasource.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatasource.Name = "txtDatasource"
        Me.txtDatasource.Size = New System.Drawing.Size(451, 21)
        Me.txtDatasource.TabIndex = 3
        Me.txtDatasource.Value = ""
        '
        'cboDataBaseType
        '
        Me.cboDataBaseType.AccessibleDescriptionComboBox = ""
        Me.cboDataBaseType.AccessibleDescriptionLabel = ""
        Me.cboDataBaseType.AccessibleNameComboBox = ""
        Me.cboDataBaseType.AccessibleNameLabel = ""
        Me.cboDataBaseType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataBaseType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboDataBaseType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboDataBaseType.IsLabelBold = False
        Me.cboDataBaseType.IsLabelVisible = False
        Me.cboDataBaseType.IsReadOnly = True
        Me.cboDataBaseType.Label = "Datenbank-Typ"
        Me.cboDataBaseType.LabelWidth = 180
        Me.cboDataBaseType.Location = New System.Drawing.Point(183, 33)
        Me.cboDataBaseType.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboDataBaseType.Name = "cboDataBaseType"
        Me.cboDataBaseType.Size = New System.Drawing.Size(451, 21)
        Me.cboDataBaseType.TabIndex = 1
        Me.cboDataBaseType.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = CType(1, DevExpress.Utils.GroupStyle)
        Me.Root.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItemAuthTyp, Me.LayoutControlItemHost, Me.LayoutControlItemDB, Me.LayoutControlItemPassword, Me.LayoutControlItem7, Me.LayoutControlItem8, Me.LayoutControlItem10, Me.LayoutControlItem9, Me.LayoutControlItemUserName})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(646, 293)
        Me.Root.Text = "Verbindungseigenschaften"
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.cboDataBaseType
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(626, 25)
        Me.LayoutControlItem1.Text = "Datenbank-Typ"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItemAuthTyp
        '
        Me.LayoutControlItemAuthTyp.Control = Me.cboCredentials
        Me.LayoutControlItemAuthTyp.Location = New System.Drawing.Point(0, 25)
        Me.LayoutControlItemAuthTyp.Name = "LayoutControlItemAuthTyp"
        Me.LayoutControlItemAuthTyp.Size = New System.Drawing.Size(626, 25)
        Me.LayoutControlItemAuthTyp.Text = "Authentifizierungstyp"
        Me.LayoutControlItemAuthTyp.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItemHost
        '
        Me.LayoutControlItemHost.Control = Me.txtDatasource
        Me.LayoutControlItemHost.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItemHost.Name = "LayoutControlItemHost"
        Me.LayoutControlItemHost.Size = New System.Drawing.Size(626, 25)
        Me.LayoutControlItemHost.Text = "Datenquelle/ Host"
        Me.LayoutControlItemHost.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItemDB
        '
        Me.LayoutControlItemDB.Control = Me.txtInitialCatalog
        Me.LayoutControlItemDB.Location = New System.Drawing.Point(0, 75)
        Me.LayoutControlItemDB.Name = "LayoutControlItemDB"
        Me.LayoutControlItemDB.Size = New System.Drawing.Size(626, 25)
        Me.LayoutControlItemDB.Text = "Datenbank"
        Me.LayoutControlItemDB.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItemPassword
        '
        Me.LayoutControlItemPassword.Control = Me.txtPassword
        Me.LayoutControlItemPassword.Location = New System.Drawing.Point(0, 124)
        Me.LayoutControlItemPassword.Name = "LayoutControlItemPassword"
        Me.LayoutControlItemPassword.Size = New System.Drawing.Size(626, 25)
        Me.LayoutControlItemPassword.Text = "Kennwort"
        Me.LayoutControlItemPassword.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.txtConnectionString
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 149)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(626, 25)
        Me.LayoutControlItem7.Text = "Connection-String"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.txtConnectionStringEncrypted
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 174)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(626, 26)
        Me.LayoutControlItem8.Text = "Connection-String (verschlüsselt)"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.cmdCheckData
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 226)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(626, 26)
        Me.LayoutControlItem10.Text = " "
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.cmdGetConnectionString
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 200)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(626, 26)
        Me.LayoutControlItem9.Text = " "
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(159, 13)
        '
        'LayoutControlItemUserName
        '
        Me.LayoutControlItemUserName.Control = Me.txtUsername
        Me.LayoutControlItemUserName.Enabled = False
        Me.LayoutControlItemUserName.Location = New System.Drawing.Point(0, 100)
        Me.LayoutControlItemUserName.Name = "LayoutControlItemUserName"
        Me.LayoutControlItemUserName.Size = New System.Drawing.Size(626, 24)
        Me.LayoutControlItemUserName.Text = "Benutzername"
        Me.LayoutControlItemUserName.TextSize = New System.Drawing.Size(159, 13)
        '
        'frmConnectionString
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 331)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmConnectionString"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbankverbindung konfigurieren"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.txtUsername.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConnectionStringEncrypted, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConnectionString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInitialCatalog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCredentials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDatasource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDataBaseType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAuthTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemHost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemUserName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As Controls.DevEx.FormFooterDev
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents cboCredentials As Controls.DevEx.EingabeComboListBox
    Friend WithEvents cboDataBaseType As Controls.DevEx.EingabeComboListBox
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemAuthTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtConnectionStringEncrypted As Controls.DevEx.EingabeText
    Friend WithEvents txtConnectionString As Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As Controls.DevEx.EingabePassword
    Friend WithEvents txtInitialCatalog As Controls.DevEx.EingabeText
    Friend WithEvents txtDatasource As Controls.DevEx.EingabeText
    Friend WithEvents LayoutControlItemHost As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDB As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemPassword As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents cmdGetConnectionString As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cmdCheckData As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtUsername As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemUserName As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
