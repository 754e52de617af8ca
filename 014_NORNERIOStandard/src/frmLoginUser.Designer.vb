<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoginUser
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoginUser))
        Me.KryptonPanel2 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.opt_DatabaseAuth = New System.Windows.Forms.RadioButton()
        Me.opt_WindowsAuth = New System.Windows.Forms.RadioButton()
        Me.txtPass = New System.Windows.Forms.TextBox()
        Me.lblPass = New System.Windows.Forms.Label()
        Me.cboUser = New System.Windows.Forms.ComboBox()
        Me.lblBenutzername = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUebernehmen = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel2
        '
        Me.KryptonPanel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonPanel2.Controls.Add(Me.txtUserName)
        Me.KryptonPanel2.Controls.Add(Me.opt_DatabaseAuth)
        Me.KryptonPanel2.Controls.Add(Me.opt_WindowsAuth)
        Me.KryptonPanel2.Controls.Add(Me.txtPass)
        Me.KryptonPanel2.Controls.Add(Me.lblPass)
        Me.KryptonPanel2.Controls.Add(Me.cboUser)
        Me.KryptonPanel2.Controls.Add(Me.lblBenutzername)
        Me.KryptonPanel2.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel2.Name = "KryptonPanel2"
        Me.KryptonPanel2.PanelBackStyle = CType(18, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel2.Size = New System.Drawing.Size(365, 117)
        Me.KryptonPanel2.TabIndex = 13
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Enabled = False
        Me.txtUserName.Location = New System.Drawing.Point(114, 58)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.ReadOnly = True
        Me.txtUserName.Size = New System.Drawing.Size(239, 20)
        Me.txtUserName.TabIndex = 1
        '
        'opt_DatabaseAuth
        '
        Me.opt_DatabaseAuth.AutoSize = True
        Me.opt_DatabaseAuth.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.opt_DatabaseAuth.Location = New System.Drawing.Point(15, 35)
        Me.opt_DatabaseAuth.Name = "opt_DatabaseAuth"
        Me.opt_DatabaseAuth.Size = New System.Drawing.Size(159, 17)
        Me.opt_DatabaseAuth.TabIndex = 0
        Me.opt_DatabaseAuth.Text = "Datenbank Authentifizierung"
        Me.opt_DatabaseAuth.UseVisualStyleBackColor = False
        '
        'opt_WindowsAuth
        '
        Me.opt_WindowsAuth.AutoSize = True
        Me.opt_WindowsAuth.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.opt_WindowsAuth.Checked = True
        Me.opt_WindowsAuth.Location = New System.Drawing.Point(15, 12)
        Me.opt_WindowsAuth.Name = "opt_WindowsAuth"
        Me.opt_WindowsAuth.Size = New System.Drawing.Size(150, 17)
        Me.opt_WindowsAuth.TabIndex = 3
        Me.opt_WindowsAuth.TabStop = True
        Me.opt_WindowsAuth.Text = "Windows Authentifizierung"
        Me.opt_WindowsAuth.UseVisualStyleBackColor = False
        '
        'txtPass
        '
        Me.txtPass.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPass.Location = New System.Drawing.Point(114, 85)
        Me.txtPass.Name = "txtPass"
        Me.txtPass.Size = New System.Drawing.Size(239, 20)
        Me.txtPass.TabIndex = 2
        Me.txtPass.UseSystemPasswordChar = True
        '
        'lblPass
        '
        Me.lblPass.AutoSize = True
        Me.lblPass.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPass.Location = New System.Drawing.Point(31, 88)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.Size = New System.Drawing.Size(55, 13)
        Me.lblPass.TabIndex = 18
        Me.lblPass.Text = "Kennwort:"
        '
        'cboUser
        '
        Me.cboUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboUser.FormattingEnabled = True
        Me.cboUser.Location = New System.Drawing.Point(114, 58)
        Me.cboUser.Name = "cboUser"
        Me.cboUser.Size = New System.Drawing.Size(239, 21)
        Me.cboUser.TabIndex = 0
        '
        'lblBenutzername
        '
        Me.lblBenutzername.AutoSize = True
        Me.lblBenutzername.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblBenutzername.Location = New System.Drawing.Point(31, 61)
        Me.lblBenutzername.Name = "lblBenutzername"
        Me.lblBenutzername.Size = New System.Drawing.Size(77, 13)
        Me.lblBenutzername.TabIndex = 17
        Me.lblBenutzername.Text = "Anmeldename:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(278, 123)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Abbrechen"
        Me.ToolTip1.SetToolTip(Me.btnCancel, "Anmeldung abbrechen")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUebernehmen
        '
        Me.btnUebernehmen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUebernehmen.Location = New System.Drawing.Point(197, 123)
        Me.btnUebernehmen.Name = "btnUebernehmen"
        Me.btnUebernehmen.Size = New System.Drawing.Size(75, 23)
        Me.btnUebernehmen.TabIndex = 0
        Me.btnUebernehmen.Text = "&Anmelden"
        Me.ToolTip1.SetToolTip(Me.btnUebernehmen, "Anmelden an der Datenbank")
        Me.btnUebernehmen.UseVisualStyleBackColor = True
        '
        'frmLoginUser
        '
        Me.AcceptButton = Me.btnUebernehmen
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(365, 158)
        Me.Controls.Add(Me.btnUebernehmen)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.KryptonPanel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLoginUser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzeranmeldung"
        CType(Me.KryptonPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel2.ResumeLayout(False)
        Me.KryptonPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnUebernehmen As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblBenutzername As System.Windows.Forms.Label
    Friend WithEvents lblPass As System.Windows.Forms.Label
    Friend WithEvents txtPass As System.Windows.Forms.TextBox
    Friend WithEvents cboUser As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents KryptonPanel2 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents opt_DatabaseAuth As System.Windows.Forms.RadioButton
    Friend WithEvents opt_WindowsAuth As System.Windows.Forms.RadioButton
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
