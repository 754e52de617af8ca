Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> 
Partial Class frmUserLogin
    Inherits NORNERIO.Standard.Controls.DevEx.frmBase

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        opt_WindowsAuth = New DevExpress.XtraEditors.CheckEdit()
        opt_DatabaseAuth = New DevExpress.XtraEditors.CheckEdit()
        lblBenutzername = New DevExpress.XtraEditors.LabelControl()
        txtUserName = New DevExpress.XtraEditors.TextEdit()
        cboUser = New DevExpress.XtraEditors.ComboBoxEdit()
        lblPass = New DevExpress.XtraEditors.LabelControl()
        txtPass = New DevExpress.XtraEditors.TextEdit()
        Header = New DevExpress.XtraLayout.LayoutControlGroup()
        LayoutControlItemWindowsAuth = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItemDatabaseAuth = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItemBenutzername = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItemUserName = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItemUser = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItemPassLabel = New DevExpress.XtraLayout.LayoutControlItem()
        LayoutControlItemPass = New DevExpress.XtraLayout.LayoutControlItem()
        FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(LayoutControl, ComponentModel.ISupportInitialize).BeginInit()
        LayoutControl.SuspendLayout()
        CType(opt_WindowsAuth.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(opt_DatabaseAuth.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtUserName.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(cboUser.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPass.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(Header, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemWindowsAuth, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemDatabaseAuth, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemBenutzername, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemUserName, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemUser, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemPassLabel, ComponentModel.ISupportInitialize).BeginInit()
        CType(LayoutControlItemPass, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutControl
        ' 
        LayoutControl.Controls.Add(opt_WindowsAuth)
        LayoutControl.Controls.Add(opt_DatabaseAuth)
        LayoutControl.Controls.Add(lblBenutzername)
        LayoutControl.Controls.Add(txtUserName)
        LayoutControl.Controls.Add(cboUser)
        LayoutControl.Controls.Add(lblPass)
        LayoutControl.Controls.Add(txtPass)
        LayoutControl.Dock = DockStyle.Fill
        LayoutControl.Location = New Point(0, 0)
        LayoutControl.Name = "LayoutControl"
        LayoutControl.Root = Header
        LayoutControl.Size = New Size(365, 158)
        LayoutControl.TabIndex = 0
        ' 
        ' opt_WindowsAuth
        ' 
        opt_WindowsAuth.AccessibleDescription = "Anmeldung über den angemeldeten Windows-Benutzer."
        opt_WindowsAuth.AccessibleName = "Windows Authentifizierung"
        opt_WindowsAuth.Location = New Point(11, 33)
        opt_WindowsAuth.Name = "opt_WindowsAuth"
        opt_WindowsAuth.Properties.Caption = "Windows Authentifizierung"
        opt_WindowsAuth.Properties.RadioGroupIndex = 1
        opt_WindowsAuth.Size = New Size(343, 20)
        opt_WindowsAuth.StyleController = LayoutControl
        opt_WindowsAuth.TabIndex = 0
        opt_WindowsAuth.TabStop = False
        ' 
        ' opt_DatabaseAuth
        ' 
        opt_DatabaseAuth.AccessibleDescription = "Anmeldung mit Benutzername und Kennwort der Datenbank."
        opt_DatabaseAuth.AccessibleName = "Datenbank Authentifizierung"
        opt_DatabaseAuth.Location = New Point(11, 57)
        opt_DatabaseAuth.Name = "opt_DatabaseAuth"
        opt_DatabaseAuth.Properties.Caption = "Datenbank Authentifizierung"
        opt_DatabaseAuth.Properties.RadioGroupIndex = 1
        opt_DatabaseAuth.Size = New Size(343, 20)
        opt_DatabaseAuth.StyleController = LayoutControl
        opt_DatabaseAuth.TabIndex = 1
        opt_DatabaseAuth.TabStop = False
        ' 
        ' lblBenutzername
        ' 
        lblBenutzername.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        lblBenutzername.Location = New Point(11, 81)
        lblBenutzername.Name = "lblBenutzername"
        lblBenutzername.Size = New Size(77, 13)
        lblBenutzername.StyleController = LayoutControl
        lblBenutzername.TabIndex = 2
        lblBenutzername.Text = "Anmeldename"
        ' 
        ' txtUserName
        ' 
        txtUserName.AccessibleDescription = "Angemeldeter Windows-Benutzer."
        txtUserName.AccessibleName = "Anmeldename"
        txtUserName.Location = New Point(114, 81)
        txtUserName.Name = "txtUserName"
        txtUserName.Properties.ReadOnly = True
        txtUserName.Size = New Size(240, 20)
        txtUserName.StyleController = LayoutControl
        txtUserName.TabIndex = 3
        ' 
        ' cboUser
        ' 
        cboUser.AccessibleDescription = "Benutzer der Datenbank."
        cboUser.AccessibleName = "Benutzer"
        cboUser.Location = New Point(114, 81)
        cboUser.Name = "cboUser"
        cboUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboUser.Size = New Size(240, 20)
        cboUser.StyleController = LayoutControl
        cboUser.TabIndex = 4
        ' 
        ' lblPass
        ' 
        lblPass.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        lblPass.Location = New Point(11, 105)
        lblPass.Name = "lblPass"
        lblPass.Size = New Size(55, 13)
        lblPass.StyleController = LayoutControl
        lblPass.TabIndex = 5
        lblPass.Text = "Kennwort"
        ' 
        ' txtPass
        ' 
        txtPass.AccessibleDescription = "Kennwort des Benutzers."
        txtPass.AccessibleName = "Kennwort"
        txtPass.Location = New Point(114, 105)
        txtPass.Name = "txtPass"
        txtPass.Properties.UseSystemPasswordChar = True
        txtPass.Size = New Size(240, 20)
        txtPass.StyleController = LayoutControl
        txtPass.TabIndex = 6
        ' 
        ' Header
        ' 
        Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Header.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {LayoutControlItemWindowsAuth, LayoutControlItemDatabaseAuth, LayoutControlItemBenutzername, LayoutControlItemUserName, LayoutControlItemUser, LayoutControlItemPassLabel, LayoutControlItemPass})
        Header.Name = "Header"
        Header.Size = New Size(365, 158)
        Header.Text = "Anmeldung"
        ' 
        ' LayoutControlItemWindowsAuth
        ' 
        LayoutControlItemWindowsAuth.Control = opt_WindowsAuth
        LayoutControlItemWindowsAuth.Location = New Point(0, 0)
        LayoutControlItemWindowsAuth.Name = "LayoutControlItemWindowsAuth"
        LayoutControlItemWindowsAuth.Size = New Size(347, 24)
        LayoutControlItemWindowsAuth.TextVisible = False
        ' 
        ' LayoutControlItemDatabaseAuth
        ' 
        LayoutControlItemDatabaseAuth.Control = opt_DatabaseAuth
        LayoutControlItemDatabaseAuth.Location = New Point(0, 24)
        LayoutControlItemDatabaseAuth.Name = "LayoutControlItemDatabaseAuth"
        LayoutControlItemDatabaseAuth.Size = New Size(347, 24)
        LayoutControlItemDatabaseAuth.TextVisible = False
        ' 
        ' LayoutControlItemBenutzername
        ' 
        LayoutControlItemBenutzername.Control = lblBenutzername
        LayoutControlItemBenutzername.Location = New Point(0, 48)
        LayoutControlItemBenutzername.MaxSize = New Size(103, 24)
        LayoutControlItemBenutzername.MinSize = New Size(103, 24)
        LayoutControlItemBenutzername.Name = "LayoutControlItemBenutzername"
        LayoutControlItemBenutzername.Size = New Size(103, 24)
        LayoutControlItemBenutzername.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        LayoutControlItemBenutzername.TextVisible = False
        ' 
        ' LayoutControlItemUserName
        ' 
        LayoutControlItemUserName.Control = txtUserName
        LayoutControlItemUserName.Location = New Point(103, 48)
        LayoutControlItemUserName.MaxSize = New Size(0, 24)
        LayoutControlItemUserName.MinSize = New Size(1, 24)
        LayoutControlItemUserName.Name = "LayoutControlItemUserName"
        LayoutControlItemUserName.Size = New Size(244, 24)
        LayoutControlItemUserName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        LayoutControlItemUserName.TextVisible = False
        ' 
        ' LayoutControlItemUser
        ' 
        LayoutControlItemUser.Control = cboUser
        LayoutControlItemUser.Location = New Point(103, 72)
        LayoutControlItemUser.MaxSize = New Size(0, 24)
        LayoutControlItemUser.MinSize = New Size(1, 24)
        LayoutControlItemUser.Name = "LayoutControlItemUser"
        LayoutControlItemUser.Size = New Size(244, 24)
        LayoutControlItemUser.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        LayoutControlItemUser.TextVisible = False
        ' 
        ' LayoutControlItemPassLabel
        ' 
        LayoutControlItemPassLabel.Control = lblPass
        LayoutControlItemPassLabel.Location = New Point(0, 72)
        LayoutControlItemPassLabel.MaxSize = New Size(103, 24)
        LayoutControlItemPassLabel.MinSize = New Size(103, 24)
        LayoutControlItemPassLabel.Name = "LayoutControlItemPassLabel"
        LayoutControlItemPassLabel.Size = New Size(103, 24)
        LayoutControlItemPassLabel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        LayoutControlItemPassLabel.TextVisible = False
        ' 
        ' LayoutControlItemPass
        ' 
        LayoutControlItemPass.Control = txtPass
        LayoutControlItemPass.Location = New Point(103, 96)
        LayoutControlItemPass.MaxSize = New Size(0, 24)
        LayoutControlItemPass.MinSize = New Size(1, 24)
        LayoutControlItemPass.Name = "LayoutControlItemPass"
        LayoutControlItemPass.Size = New Size(244, 24)
        LayoutControlItemPass.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        LayoutControlItemPass.TextVisible = False
        ' 
        ' FormFooter
        ' 
        FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Anmelden und Abbrechen."
        FormFooter.AccessibleName = "Fußleiste"
        FormFooter.ApplyButtonEnabled = True
        FormFooter.ApplyButtonText = "&Übernehmen"
        FormFooter.ApplyButtonVisible = False
        FormFooter.AutoMinimumSize = False
        FormFooter.CancelButtonEnabled = True
        FormFooter.CancelButtonText = "&Abbrechen"
        FormFooter.CancelButtonVisible = True
        FormFooter.Dock = DockStyle.Bottom
        FormFooter.HelpButtonEnabled = True
        FormFooter.HelpButtonText = "&Hilfe"
        FormFooter.HelpButtonVisible = False
        FormFooter.LabelText = ""
        FormFooter.LabelVisible = False
        FormFooter.Location = New Point(0, 158)
        FormFooter.MaximumSize = New Size(0, 44)
        FormFooter.MinimumSize = New Size(300, 44)
        FormFooter.Name = "FormFooter"
        FormFooter.OKButtonEnabled = True
        FormFooter.OKButtonText = "&Anmelden"
        FormFooter.OKButtonVisible = True
        FormFooter.ProgressMaximum = 100
        FormFooter.ProgressMinimum = 0
        FormFooter.ProgressStep = 10
        FormFooter.ProgressValue = 0
        FormFooter.ProgressVisible = False
        FormFooter.Size = New Size(365, 44)
        FormFooter.TabIndex = 1
        ' 
        ' frmUserLogin
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(365, 202)
        Controls.Add(LayoutControl)
        Controls.Add(FormFooter)
        KeyPreview = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmUserLogin"
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        Text = "Benutzeranmeldung"
        CType(LayoutControl, ComponentModel.ISupportInitialize).EndInit()
        LayoutControl.ResumeLayout(False)
        CType(opt_WindowsAuth.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(opt_DatabaseAuth.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtUserName.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(cboUser.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtPass.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(Header, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemWindowsAuth, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemDatabaseAuth, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemBenutzername, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemUserName, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemUser, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemPassLabel, ComponentModel.ISupportInitialize).EndInit()
        CType(LayoutControlItemPass, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub

    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents opt_WindowsAuth As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents opt_DatabaseAuth As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblBenutzername As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboUser As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lblPass As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPass As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemWindowsAuth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDatabaseAuth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemBenutzername As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemPassLabel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemPass As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
End Class
End Namespace
