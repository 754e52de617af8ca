Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditUser
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditUser))
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
        Me.KryptonSplitContainer1 = New ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
        Me.KryptonHeaderGroup1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.lst_User = New System.Windows.Forms.ListView
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.HG_Details = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
        Me.btnSaveData = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.btnDeleteUser = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.btnLockStatus = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
        Me.btn_AllOn = New System.Windows.Forms.Button
        Me.btn_AllOff = New System.Windows.Forms.Button
        Me.lstUserRights = New System.Windows.Forms.ListView
        Me.txtRemark = New System.Windows.Forms.TextBox
        Me.txtPass2 = New System.Windows.Forms.TextBox
        Me.txtPass1 = New System.Windows.Forms.TextBox
        Me.txtAnmeldename = New System.Windows.Forms.TextBox
        Me.btnCheckUserName = New System.Windows.Forms.Button
        Me.btnSearchUser = New System.Windows.Forms.Button
        Me.lblNutzerrecht = New System.Windows.Forms.Label
        Me.lblBemerkungen = New System.Windows.Forms.Label
        Me.lblPassword2 = New System.Windows.Forms.Label
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblAnmeldename = New System.Windows.Forms.Label
        Me.optDataBaseAuth = New System.Windows.Forms.RadioButton
        Me.optWindowsAuth = New System.Windows.Forms.RadioButton
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel1.SuspendLayout()
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonSplitContainer1.Panel2.SuspendLayout()
        Me.KryptonSplitContainer1.SuspendLayout()
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonHeaderGroup1.Panel.SuspendLayout()
        Me.KryptonHeaderGroup1.SuspendLayout()
        CType(Me.HG_Details, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HG_Details.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HG_Details.Panel.SuspendLayout()
        Me.HG_Details.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.KryptonSplitContainer1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonPanel1.Size = New System.Drawing.Size(708, 593)
        Me.KryptonPanel1.TabIndex = 0
        '
        'KryptonSplitContainer1
        '
        Me.KryptonSplitContainer1.ContainerBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelClient
        Me.KryptonSplitContainer1.Cursor = System.Windows.Forms.Cursors.Default
        Me.KryptonSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonSplitContainer1.Name = "KryptonSplitContainer1"
        '
        'KryptonSplitContainer1.Panel1
        '
        Me.KryptonSplitContainer1.Panel1.Controls.Add(Me.KryptonHeaderGroup1)
        Me.KryptonSplitContainer1.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridListCustom3
        '
        'KryptonSplitContainer1.Panel2
        '
        Me.KryptonSplitContainer1.Panel2.Controls.Add(Me.HG_Details)
        Me.KryptonSplitContainer1.Size = New System.Drawing.Size(708, 593)
        Me.KryptonSplitContainer1.SplitterDistance = 231
        Me.KryptonSplitContainer1.TabIndex = 0
        '
        'KryptonHeaderGroup1
        '
        Me.KryptonHeaderGroup1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonHeaderGroup1.HeaderVisiblePrimary = False
        Me.KryptonHeaderGroup1.HeaderVisibleSecondary = False
        Me.KryptonHeaderGroup1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonHeaderGroup1.Name = "KryptonHeaderGroup1"
        '
        'KryptonHeaderGroup1.Panel
        '
        Me.KryptonHeaderGroup1.Panel.Controls.Add(Me.lst_User)
        Me.KryptonHeaderGroup1.Panel.Padding = New System.Windows.Forms.Padding(5)
        Me.KryptonHeaderGroup1.Size = New System.Drawing.Size(231, 593)
        Me.KryptonHeaderGroup1.TabIndex = 2
        '
        'lst_User
        '
        Me.lst_User.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lst_User.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lst_User.Location = New System.Drawing.Point(5, 5)
        Me.lst_User.Name = "lst_User"
        Me.lst_User.Size = New System.Drawing.Size(219, 581)
        Me.lst_User.SmallImageList = Me.ImageList
        Me.lst_User.TabIndex = 1
        Me.lst_User.UseCompatibleStateImageBehavior = False
        Me.lst_User.View = System.Windows.Forms.View.List
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'HG_Details
        '
        Me.HG_Details.AllowButtonSpecToolTips = True
        Me.HG_Details.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.btnSaveData, Me.btnDeleteUser, Me.btnLockStatus})
        Me.HG_Details.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HG_Details.Location = New System.Drawing.Point(0, 0)
        Me.HG_Details.Name = "HG_Details"
        '
        'HG_Details.Panel
        '
        Me.HG_Details.Panel.Controls.Add(Me.btn_AllOn)
        Me.HG_Details.Panel.Controls.Add(Me.btn_AllOff)
        Me.HG_Details.Panel.Controls.Add(Me.lstUserRights)
        Me.HG_Details.Panel.Controls.Add(Me.txtRemark)
        Me.HG_Details.Panel.Controls.Add(Me.txtPass2)
        Me.HG_Details.Panel.Controls.Add(Me.txtPass1)
        Me.HG_Details.Panel.Controls.Add(Me.txtAnmeldename)
        Me.HG_Details.Panel.Controls.Add(Me.btnCheckUserName)
        Me.HG_Details.Panel.Controls.Add(Me.btnSearchUser)
        Me.HG_Details.Panel.Controls.Add(Me.lblNutzerrecht)
        Me.HG_Details.Panel.Controls.Add(Me.lblBemerkungen)
        Me.HG_Details.Panel.Controls.Add(Me.lblPassword2)
        Me.HG_Details.Panel.Controls.Add(Me.lblPassword)
        Me.HG_Details.Panel.Controls.Add(Me.lblAnmeldename)
        Me.HG_Details.Panel.Controls.Add(Me.optDataBaseAuth)
        Me.HG_Details.Panel.Controls.Add(Me.optWindowsAuth)
        Me.HG_Details.Size = New System.Drawing.Size(472, 593)
        Me.HG_Details.TabIndex = 0
        Me.HG_Details.ValuesPrimary.Heading = "Nutzerdaten verwalten"
        Me.HG_Details.ValuesPrimary.Image = My.Resources.Resources.id_card_preferences
        '
        'btnSaveData
        '
        Me.btnSaveData.Image = CType(resources.GetObject("btnSaveData.Image"), System.Drawing.Image)
        Me.btnSaveData.ToolTipBody = "Benutzerdaten speichern"
        Me.btnSaveData.UniqueName = "btnSaveData"
        '
        'btnDeleteUser
        '
        Me.btnDeleteUser.Image = CType(resources.GetObject("btnDeleteUser.Image"), System.Drawing.Image)
        Me.btnDeleteUser.ToolTipBody = "Benutzer löschen"
        Me.btnDeleteUser.UniqueName = "btnDeleteUser"
        '
        'btnLockStatus
        '
        Me.btnLockStatus.UniqueName = "btnLockStatus"
        '
        'btn_AllOn
        '
        Me.btn_AllOn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_AllOn.Image = My.Resources.Resources.checkbox
        Me.btn_AllOn.Location = New System.Drawing.Point(392, 231)
        Me.btn_AllOn.Name = "btn_AllOn"
        Me.btn_AllOn.Size = New System.Drawing.Size(30, 24)
        Me.btn_AllOn.TabIndex = 26
        Me.ToolTip.SetToolTip(Me.btn_AllOn, "Alle Rechte zuteilen")
        Me.btn_AllOn.UseVisualStyleBackColor = True
        '
        'btn_AllOff
        '
        Me.btn_AllOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btn_AllOff.Image = My.Resources.Resources.checkbox_unchecked
        Me.btn_AllOff.Location = New System.Drawing.Point(428, 231)
        Me.btn_AllOff.Name = "btn_AllOff"
        Me.btn_AllOff.Size = New System.Drawing.Size(30, 24)
        Me.btn_AllOff.TabIndex = 27
        Me.ToolTip.SetToolTip(Me.btn_AllOff, "Alle Rechte entziehen")
        Me.btn_AllOff.UseVisualStyleBackColor = True
        '
        'lstUserRights
        '
        Me.lstUserRights.CheckBoxes = True
        Me.lstUserRights.Location = New System.Drawing.Point(12, 261)
        Me.lstUserRights.Name = "lstUserRights"
        Me.lstUserRights.Size = New System.Drawing.Size(447, 265)
        Me.lstUserRights.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstUserRights.TabIndex = 25
        Me.lstUserRights.UseCompatibleStateImageBehavior = False
        Me.lstUserRights.View = System.Windows.Forms.View.List
        '
        'txtRemark
        '
        Me.txtRemark.Location = New System.Drawing.Point(157, 142)
        Me.txtRemark.Multiline = True
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(302, 83)
        Me.txtRemark.TabIndex = 24
        '
        'txtPass2
        '
        Me.txtPass2.Location = New System.Drawing.Point(157, 113)
        Me.txtPass2.Name = "txtPass2"
        Me.txtPass2.Size = New System.Drawing.Size(302, 20)
        Me.txtPass2.TabIndex = 23
        Me.txtPass2.UseSystemPasswordChar = True
        '
        'txtPass1
        '
        Me.txtPass1.Location = New System.Drawing.Point(157, 87)
        Me.txtPass1.Name = "txtPass1"
        Me.txtPass1.Size = New System.Drawing.Size(302, 20)
        Me.txtPass1.TabIndex = 22
        Me.txtPass1.UseSystemPasswordChar = True
        '
        'txtAnmeldename
        '
        Me.txtAnmeldename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAnmeldename.Location = New System.Drawing.Point(157, 15)
        Me.txtAnmeldename.Name = "txtAnmeldename"
        Me.txtAnmeldename.Size = New System.Drawing.Size(226, 20)
        Me.txtAnmeldename.TabIndex = 21
        '
        'btnCheckUserName
        '
        Me.btnCheckUserName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCheckUserName.Image = My.Resources.Resources.id_card_ok
        Me.btnCheckUserName.Location = New System.Drawing.Point(392, 12)
        Me.btnCheckUserName.Name = "btnCheckUserName"
        Me.btnCheckUserName.Size = New System.Drawing.Size(30, 24)
        Me.btnCheckUserName.TabIndex = 19
        Me.ToolTip.SetToolTip(Me.btnCheckUserName, "Windows Benutzer / Gruppe überprüfen")
        Me.btnCheckUserName.UseVisualStyleBackColor = True
        '
        'btnSearchUser
        '
        Me.btnSearchUser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchUser.Image = My.Resources.Resources.id_card_view
        Me.btnSearchUser.Location = New System.Drawing.Point(428, 12)
        Me.btnSearchUser.Name = "btnSearchUser"
        Me.btnSearchUser.Size = New System.Drawing.Size(30, 24)
        Me.btnSearchUser.TabIndex = 20
        Me.ToolTip.SetToolTip(Me.btnSearchUser, "Windows Benutzer / Gruppe suchen")
        Me.btnSearchUser.UseVisualStyleBackColor = True
        '
        'lblNutzerrecht
        '
        Me.lblNutzerrecht.AutoSize = True
        Me.lblNutzerrecht.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblNutzerrecht.Location = New System.Drawing.Point(9, 242)
        Me.lblNutzerrecht.Name = "lblNutzerrecht"
        Me.lblNutzerrecht.Size = New System.Drawing.Size(71, 13)
        Me.lblNutzerrecht.TabIndex = 18
        Me.lblNutzerrecht.Text = "Nutzerrechte:"
        '
        'lblBemerkungen
        '
        Me.lblBemerkungen.AutoSize = True
        Me.lblBemerkungen.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblBemerkungen.Location = New System.Drawing.Point(9, 145)
        Me.lblBemerkungen.Name = "lblBemerkungen"
        Me.lblBemerkungen.Size = New System.Drawing.Size(76, 13)
        Me.lblBemerkungen.TabIndex = 17
        Me.lblBemerkungen.Text = "Bemerkungen:"
        '
        'lblPassword2
        '
        Me.lblPassword2.AutoSize = True
        Me.lblPassword2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPassword2.Location = New System.Drawing.Point(42, 116)
        Me.lblPassword2.Name = "lblPassword2"
        Me.lblPassword2.Size = New System.Drawing.Size(107, 13)
        Me.lblPassword2.TabIndex = 16
        Me.lblPassword2.Text = "Kennwort bestätigen:"
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblPassword.Location = New System.Drawing.Point(42, 90)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(55, 13)
        Me.lblPassword.TabIndex = 15
        Me.lblPassword.Text = "Kennwort:"
        '
        'lblAnmeldename
        '
        Me.lblAnmeldename.AutoSize = True
        Me.lblAnmeldename.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblAnmeldename.Location = New System.Drawing.Point(9, 18)
        Me.lblAnmeldename.Name = "lblAnmeldename"
        Me.lblAnmeldename.Size = New System.Drawing.Size(77, 13)
        Me.lblAnmeldename.TabIndex = 14
        Me.lblAnmeldename.Text = "Anmeldename:"
        '
        'optDataBaseAuth
        '
        Me.optDataBaseAuth.AutoSize = True
        Me.optDataBaseAuth.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.optDataBaseAuth.Location = New System.Drawing.Point(26, 64)
        Me.optDataBaseAuth.Name = "optDataBaseAuth"
        Me.optDataBaseAuth.Size = New System.Drawing.Size(159, 17)
        Me.optDataBaseAuth.TabIndex = 13
        Me.optDataBaseAuth.TabStop = True
        Me.optDataBaseAuth.Text = "Datenbank Authentifizierung"
        Me.optDataBaseAuth.UseVisualStyleBackColor = False
        '
        'optWindowsAuth
        '
        Me.optWindowsAuth.AutoSize = True
        Me.optWindowsAuth.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.optWindowsAuth.Location = New System.Drawing.Point(26, 41)
        Me.optWindowsAuth.Name = "optWindowsAuth"
        Me.optWindowsAuth.Size = New System.Drawing.Size(150, 17)
        Me.optWindowsAuth.TabIndex = 12
        Me.optWindowsAuth.TabStop = True
        Me.optWindowsAuth.Text = "Windows Authentifizierung"
        Me.optWindowsAuth.UseVisualStyleBackColor = False
        '
        'ToolTip
        '
        Me.ToolTip.ShowAlways = True
        '
        'frmEditUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(708, 593)
        Me.Controls.Add(Me.KryptonPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerverwaltung"
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel1.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.KryptonSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonSplitContainer1.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonHeaderGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonHeaderGroup1.ResumeLayout(False)
        CType(Me.HG_Details.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HG_Details.Panel.ResumeLayout(False)
        Me.HG_Details.Panel.PerformLayout()
        CType(Me.HG_Details, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HG_Details.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents KryptonSplitContainer1 As ComponentFactory.Krypton.Toolkit.KryptonSplitContainer
    Friend WithEvents HG_Details As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents btnSaveData As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents btnDeleteUser As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents btnLockStatus As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents optDataBaseAuth As System.Windows.Forms.RadioButton
    Friend WithEvents optWindowsAuth As System.Windows.Forms.RadioButton
    Friend WithEvents lblNutzerrecht As System.Windows.Forms.Label
    Friend WithEvents lblBemerkungen As System.Windows.Forms.Label
    Friend WithEvents lblPassword2 As System.Windows.Forms.Label
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblAnmeldename As System.Windows.Forms.Label
    Friend WithEvents btnCheckUserName As System.Windows.Forms.Button
    Friend WithEvents btnSearchUser As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtAnmeldename As System.Windows.Forms.TextBox
    Friend WithEvents txtRemark As System.Windows.Forms.TextBox
    Friend WithEvents txtPass2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPass1 As System.Windows.Forms.TextBox
    Friend WithEvents lstUserRights As System.Windows.Forms.ListView
    Friend WithEvents lst_User As System.Windows.Forms.ListView
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents KryptonHeaderGroup1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents btn_AllOn As System.Windows.Forms.Button
    Friend WithEvents btn_AllOff As System.Windows.Forms.Button
End Class
End Namespace
