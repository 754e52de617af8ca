Imports NORNERIO.Standard.Controls
Imports NORNERIO.Standard.Components
Imports DevExpress.XtraBars
Imports NORNERIO.Standard.Controls.DevEx
Imports DevExpress.XtraEditors
Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
    Inherits DevExpress.XtraEditors.XtraForm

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
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooterDev()
        Me.lcMain = New DevExpress.XtraLayout.LayoutControl()
        Me.rgAuth = New DevExpress.XtraEditors.RadioGroup()
        Me.pnlUserName = New DevExpress.XtraEditors.PanelControl()
        Me.cboUserName = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutItem_Auth = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutItem_UserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutItem_Password = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMain.SuspendLayout()
        CType(Me.rgAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUserName.SuspendLayout()
        CType(Me.cboUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutItem_Auth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutItem_UserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutItem_Password, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.Color.WhiteSmoke
        Me.FormFooter.BackgroundColor = System.Drawing.Color.WhiteSmoke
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 172)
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
        Me.FormFooter.Size = New System.Drawing.Size(405, 38)
        Me.FormFooter.TabIndex = 0
        '
        'lcMain
        '
        Me.lcMain.Controls.Add(Me.rgAuth)
        Me.lcMain.Controls.Add(Me.pnlUserName)
        Me.lcMain.Controls.Add(Me.txtPassword)
        Me.lcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMain.Location = New System.Drawing.Point(0, 0)
        Me.lcMain.Name = "lcMain"
        Me.lcMain.Root = Me.Root
        Me.lcMain.Size = New System.Drawing.Size(405, 172)
        Me.lcMain.TabIndex = 1
        Me.lcMain.Text = "lcMain"
        '
        'rgAuth
        '
        Me.rgAuth.Location = New System.Drawing.Point(12, 33)
        Me.rgAuth.Name = "rgAuth"
        Me.rgAuth.Properties.Columns = 1
        Me.rgAuth.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rgAuth.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "Windows-&Authentifizierung"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Datenbank-&Authentifizierung")})
        Me.rgAuth.Size = New System.Drawing.Size(381, 66)
        Me.rgAuth.StyleController = Me.lcMain
        Me.rgAuth.TabIndex = 0
        '
        'pnlUserName
        '
        Me.pnlUserName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlUserName.Controls.Add(Me.cboUserName)
        Me.pnlUserName.Controls.Add(Me.txtUserName)
        Me.pnlUserName.Location = New System.Drawing.Point(12, 108)
        Me.pnlUserName.Name = "pnlUserName"
        Me.pnlUserName.Size = New System.Drawing.Size(381, 21)
        Me.pnlUserName.TabIndex = 1
        '
        'cboUserName
        '
        Me.cboUserName.AccessibleDescriptionComboBox = ""
        Me.cboUserName.AccessibleDescriptionLabel = ""
        Me.cboUserName.AccessibleNameComboBox = ""
        Me.cboUserName.AccessibleNameLabel = ""
        Me.cboUserName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboUserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cboUserName.IsLabelBold = False
        Me.cboUserName.IsLabelVisible = True
        Me.cboUserName.IsReadOnly = True
        Me.cboUserName.Label = "Benutzername"
        Me.cboUserName.LabelWidth = 100
        Me.cboUserName.Location = New System.Drawing.Point(0, 0)
        Me.cboUserName.Name = "cboUserName"
        Me.cboUserName.Size = New System.Drawing.Size(381, 20)
        Me.cboUserName.TabIndex = 0
        Me.cboUserName.Value = ""
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescriptionLabel = ""
        Me.txtUserName.AccessibleDescriptionTextBox = ""
        Me.txtUserName.AccessibleNameLabel = ""
        Me.txtUserName.AccessibleNameTextBox = ""
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtUserName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserName.IsLabelBold = False
        Me.txtUserName.IsLabelVisible = True
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.Label = "Benutzername"
        Me.txtUserName.LabelWidth = 100
        Me.txtUserName.Location = New System.Drawing.Point(0, 0)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(381, 20)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.Value = ""
        Me.txtUserName.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = True
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Label = "Kennwort"
        Me.txtPassword.LabelWidth = 100
        Me.txtPassword.Location = New System.Drawing.Point(12, 133)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(381, 22)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Value = ""
        '
        'Root
        '
        Me.Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Root.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutItem_Auth, Me.LayoutItem_UserName, Me.LayoutItem_Password})
        Me.Root.Name = "Root"
        Me.Root.Size = New System.Drawing.Size(405, 172)
        Me.Root.Text = "Anmeldeinformationen"
        '
        'LayoutItem_Auth
        '
        Me.LayoutItem_Auth.Control = Me.rgAuth
        Me.LayoutItem_Auth.Location = New System.Drawing.Point(0, 0)
        Me.LayoutItem_Auth.Name = "LayoutItem_Auth"
        Me.LayoutItem_Auth.Size = New System.Drawing.Size(385, 70)
        Me.LayoutItem_Auth.TextVisible = False
        '
        'LayoutItem_UserName
        '
        Me.LayoutItem_UserName.Control = Me.pnlUserName
        Me.LayoutItem_UserName.Location = New System.Drawing.Point(0, 70)
        Me.LayoutItem_UserName.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutItem_UserName.Name = "LayoutItem_UserName"
        Me.LayoutItem_UserName.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 7, 2)
        Me.LayoutItem_UserName.Size = New System.Drawing.Size(385, 30)
        Me.LayoutItem_UserName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutItem_UserName.TextVisible = False
        '
        'LayoutItem_Password
        '
        Me.LayoutItem_Password.Control = Me.txtPassword
        Me.LayoutItem_Password.Location = New System.Drawing.Point(0, 100)
        Me.LayoutItem_Password.MinSize = New System.Drawing.Size(5, 24)
        Me.LayoutItem_Password.Name = "LayoutItem_Password"
        Me.LayoutItem_Password.Size = New System.Drawing.Size(385, 31)
        Me.LayoutItem_Password.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutItem_Password.TextVisible = False
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(405, 210)
        Me.Controls.Add(Me.lcMain)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzeranmeldung"
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMain.ResumeLayout(False)
        CType(Me.rgAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlUserName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUserName.ResumeLayout(False)
        CType(Me.cboUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutItem_Auth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutItem_UserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutItem_Password, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As FormFooterDev
    Friend WithEvents lcMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents rgAuth As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents pnlUserName As DevExpress.XtraEditors.PanelControl
    Friend WithEvents cboUserName As NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As EingabePassword
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutItem_Auth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItem_UserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItem_Password As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
