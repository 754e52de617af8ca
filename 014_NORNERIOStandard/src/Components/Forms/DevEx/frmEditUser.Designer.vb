Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditUser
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
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.lst_User = New DevExpress.XtraEditors.ImageListBoxControl()
        Me.lblUserInfo = New DevExpress.XtraEditors.LabelControl()
        Me.txtAnmeldename = New DevExpress.XtraEditors.TextEdit()
        Me.btnSearchUser = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCheckUserName = New DevExpress.XtraEditors.SimpleButton()
        Me.optWindowsAuth = New DevExpress.XtraEditors.CheckEdit()
        Me.optDataBaseAuth = New DevExpress.XtraEditors.CheckEdit()
        Me.txtPass1 = New DevExpress.XtraEditors.TextEdit()
        Me.txtPass2 = New DevExpress.XtraEditors.TextEdit()
        Me.txtRemark = New DevExpress.XtraEditors.MemoEdit()
        Me.lstUserRights = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.GruppeBenutzer = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemBenutzer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterSenkrecht = New DevExpress.XtraLayout.SplitterItem()
        Me.GruppeDetails = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemUserInfo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemAnmeldename = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemSearchUser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemCheckUserName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemWindowsAuth = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemDataBaseAuth = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemPass1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemPass2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ItemRemark = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GruppeRechte = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.ItemRechte = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        Me.HelpProvider = New System.Windows.Forms.HelpProvider()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.lst_User, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnmeldename.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optWindowsAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optDataBaseAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPass1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPass2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemark.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstUserRights, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterSenkrecht, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemUserInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemAnmeldename, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemSearchUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemCheckUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemWindowsAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemDataBaseAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemPass1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemPass2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemRemark, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GruppeRechte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemRechte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.lst_User)
        Me.LayoutControl.Controls.Add(Me.lblUserInfo)
        Me.LayoutControl.Controls.Add(Me.txtAnmeldename)
        Me.LayoutControl.Controls.Add(Me.btnSearchUser)
        Me.LayoutControl.Controls.Add(Me.btnCheckUserName)
        Me.LayoutControl.Controls.Add(Me.optWindowsAuth)
        Me.LayoutControl.Controls.Add(Me.optDataBaseAuth)
        Me.LayoutControl.Controls.Add(Me.txtPass1)
        Me.LayoutControl.Controls.Add(Me.txtPass2)
        Me.LayoutControl.Controls.Add(Me.txtRemark)
        Me.LayoutControl.Controls.Add(Me.lstUserRights)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(834, 512)
        Me.LayoutControl.TabIndex = 0
        '
        'lst_User
        '
        Me.lst_User.AccessibleDescription = "Liste der Benutzer der Datenbank."
        Me.lst_User.AccessibleName = "Benutzer"
        Me.lst_User.Location = New System.Drawing.Point(14, 45)
        Me.lst_User.Name = "lst_User"
        Me.lst_User.Size = New System.Drawing.Size(210, 453)
        Me.lst_User.StyleController = Me.LayoutControl
        Me.lst_User.TabIndex = 0
        '
        'lblUserInfo
        '
        Me.lblUserInfo.AccessibleDescription = "Angaben zum ausgewählten Benutzer."
        Me.lblUserInfo.AccessibleName = "Angaben zum Benutzer"
        Me.lblUserInfo.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.lblUserInfo.Location = New System.Drawing.Point(242, 45)
        Me.lblUserInfo.Name = "lblUserInfo"
        Me.lblUserInfo.Size = New System.Drawing.Size(578, 13)
        Me.lblUserInfo.StyleController = Me.LayoutControl
        Me.lblUserInfo.TabIndex = 1
        '
        'txtAnmeldename
        '
        Me.txtAnmeldename.AccessibleName = "Anmeldename"
        Me.txtAnmeldename.Location = New System.Drawing.Point(345, 62)
        Me.txtAnmeldename.Name = "txtAnmeldename"
        Me.txtAnmeldename.Size = New System.Drawing.Size(305, 20)
        Me.txtAnmeldename.StyleController = Me.LayoutControl
        Me.txtAnmeldename.TabIndex = 2
        '
        'btnSearchUser
        '
        Me.btnSearchUser.AccessibleDescription = "Windows-Benutzer suchen."
        Me.btnSearchUser.AccessibleName = "Suchen"
        Me.btnSearchUser.Location = New System.Drawing.Point(654, 62)
        Me.btnSearchUser.Name = "btnSearchUser"
        Me.btnSearchUser.Size = New System.Drawing.Size(80, 22)
        Me.btnSearchUser.StyleController = Me.LayoutControl
        Me.btnSearchUser.TabIndex = 3
        Me.btnSearchUser.Text = "&Suchen…"
        '
        'btnCheckUserName
        '
        Me.btnCheckUserName.AccessibleDescription = "Anmeldenamen gegen Windows prüfen."
        Me.btnCheckUserName.AccessibleName = "Prüfen"
        Me.btnCheckUserName.Location = New System.Drawing.Point(738, 62)
        Me.btnCheckUserName.Name = "btnCheckUserName"
        Me.btnCheckUserName.Size = New System.Drawing.Size(82, 22)
        Me.btnCheckUserName.StyleController = Me.LayoutControl
        Me.btnCheckUserName.TabIndex = 4
        Me.btnCheckUserName.Text = "&Prüfen"
        '
        'optWindowsAuth
        '
        Me.optWindowsAuth.AccessibleDescription = "Anmeldung über Windows."
        Me.optWindowsAuth.AccessibleName = "Windows Authentifizierung"
        Me.optWindowsAuth.Location = New System.Drawing.Point(242, 88)
        Me.optWindowsAuth.Name = "optWindowsAuth"
        Me.optWindowsAuth.Properties.Caption = "Windows Authentifizierung"
        Me.optWindowsAuth.Properties.RadioGroupIndex = 1
        Me.optWindowsAuth.Size = New System.Drawing.Size(578, 20)
        Me.optWindowsAuth.StyleController = Me.LayoutControl
        Me.optWindowsAuth.TabIndex = 5
        Me.optWindowsAuth.TabStop = False
        '
        'optDataBaseAuth
        '
        Me.optDataBaseAuth.AccessibleDescription = "Anmeldung mit Benutzername und Kennwort."
        Me.optDataBaseAuth.AccessibleName = "Datenbank Authentifizierung"
        Me.optDataBaseAuth.Location = New System.Drawing.Point(242, 112)
        Me.optDataBaseAuth.Name = "optDataBaseAuth"
        Me.optDataBaseAuth.Properties.Caption = "Datenbank Authentifizierung"
        Me.optDataBaseAuth.Properties.RadioGroupIndex = 1
        Me.optDataBaseAuth.Size = New System.Drawing.Size(578, 20)
        Me.optDataBaseAuth.StyleController = Me.LayoutControl
        Me.optDataBaseAuth.TabIndex = 6
        Me.optDataBaseAuth.TabStop = False
        '
        'txtPass1
        '
        Me.txtPass1.AccessibleName = "Kennwort"
        Me.txtPass1.Location = New System.Drawing.Point(345, 136)
        Me.txtPass1.Name = "txtPass1"
        Me.txtPass1.Properties.UseSystemPasswordChar = True
        Me.txtPass1.Size = New System.Drawing.Size(475, 20)
        Me.txtPass1.StyleController = Me.LayoutControl
        Me.txtPass1.TabIndex = 7
        '
        'txtPass2
        '
        Me.txtPass2.AccessibleName = "Kennwort bestätigen"
        Me.txtPass2.Location = New System.Drawing.Point(345, 160)
        Me.txtPass2.Name = "txtPass2"
        Me.txtPass2.Properties.UseSystemPasswordChar = True
        Me.txtPass2.Size = New System.Drawing.Size(475, 20)
        Me.txtPass2.StyleController = Me.LayoutControl
        Me.txtPass2.TabIndex = 8
        '
        'txtRemark
        '
        Me.txtRemark.AccessibleName = "Bemerkungen"
        Me.txtRemark.Location = New System.Drawing.Point(345, 184)
        Me.txtRemark.Name = "txtRemark"
        Me.txtRemark.Size = New System.Drawing.Size(475, 60)
        Me.txtRemark.StyleController = Me.LayoutControl
        Me.txtRemark.TabIndex = 9
        '
        'lstUserRights
        '
        Me.lstUserRights.AccessibleDescription = "Rechte des ausgewählten Benutzers."
        Me.lstUserRights.AccessibleName = "Nutzerrechte"
        Me.lstUserRights.Location = New System.Drawing.Point(246, 273)
        Me.lstUserRights.Name = "lstUserRights"
        Me.lstUserRights.Size = New System.Drawing.Size(570, 221)
        Me.lstUserRights.StyleController = Me.LayoutControl
        Me.lstUserRights.TabIndex = 10
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.GruppeBenutzer, Me.SplitterSenkrecht, Me.GruppeDetails})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(834, 512)
        Me.Header.Text = "Benutzerverwaltung"
        '
        'GruppeBenutzer
        '
        Me.GruppeBenutzer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemBenutzer})
        Me.GruppeBenutzer.Location = New System.Drawing.Point(0, 0)
        Me.GruppeBenutzer.Name = "GruppeBenutzer"
        Me.GruppeBenutzer.Size = New System.Drawing.Size(220, 482)
        Me.GruppeBenutzer.Text = "Benutzer"
        '
        'ItemBenutzer
        '
        Me.ItemBenutzer.Control = Me.lst_User
        Me.ItemBenutzer.Location = New System.Drawing.Point(0, 0)
        Me.ItemBenutzer.Name = "ItemBenutzer"
        Me.ItemBenutzer.Size = New System.Drawing.Size(214, 457)
        Me.ItemBenutzer.TextVisible = False
        '
        'SplitterSenkrecht
        '
        Me.SplitterSenkrecht.AllowHotTrack = True
        Me.SplitterSenkrecht.Location = New System.Drawing.Point(220, 0)
        Me.SplitterSenkrecht.Name = "SplitterSenkrecht"
        Me.SplitterSenkrecht.Size = New System.Drawing.Size(8, 482)
        '
        'GruppeDetails
        '
        Me.GruppeDetails.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemUserInfo, Me.ItemAnmeldename, Me.ItemSearchUser, Me.ItemCheckUserName, Me.ItemWindowsAuth, Me.ItemDataBaseAuth, Me.ItemPass1, Me.ItemPass2, Me.ItemRemark, Me.GruppeRechte})
        Me.GruppeDetails.Location = New System.Drawing.Point(228, 0)
        Me.GruppeDetails.Name = "GruppeDetails"
        Me.GruppeDetails.Size = New System.Drawing.Size(586, 482)
        Me.GruppeDetails.Text = "Nutzerdaten verwalten"
        '
        'ItemUserInfo
        '
        Me.ItemUserInfo.Control = Me.lblUserInfo
        Me.ItemUserInfo.Location = New System.Drawing.Point(0, 0)
        Me.ItemUserInfo.MaxSize = New System.Drawing.Size(0, 17)
        Me.ItemUserInfo.MinSize = New System.Drawing.Size(1, 17)
        Me.ItemUserInfo.Name = "ItemUserInfo"
        Me.ItemUserInfo.Size = New System.Drawing.Size(582, 17)
        Me.ItemUserInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemUserInfo.TextVisible = False
        '
        'ItemAnmeldename
        '
        Me.ItemAnmeldename.Control = Me.txtAnmeldename
        Me.ItemAnmeldename.Location = New System.Drawing.Point(0, 17)
        Me.ItemAnmeldename.MaxSize = New System.Drawing.Size(0, 26)
        Me.ItemAnmeldename.MinSize = New System.Drawing.Size(200, 26)
        Me.ItemAnmeldename.Name = "ItemAnmeldename"
        Me.ItemAnmeldename.Size = New System.Drawing.Size(412, 26)
        Me.ItemAnmeldename.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemAnmeldename.Text = "Anmeldename"
        Me.ItemAnmeldename.TextSize = New System.Drawing.Size(100, 13)
        '
        'ItemSearchUser
        '
        Me.ItemSearchUser.Control = Me.btnSearchUser
        Me.ItemSearchUser.Location = New System.Drawing.Point(412, 17)
        Me.ItemSearchUser.MaxSize = New System.Drawing.Size(84, 26)
        Me.ItemSearchUser.MinSize = New System.Drawing.Size(84, 26)
        Me.ItemSearchUser.Name = "ItemSearchUser"
        Me.ItemSearchUser.Size = New System.Drawing.Size(84, 26)
        Me.ItemSearchUser.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemSearchUser.TextVisible = False
        '
        'ItemCheckUserName
        '
        Me.ItemCheckUserName.Control = Me.btnCheckUserName
        Me.ItemCheckUserName.Location = New System.Drawing.Point(496, 17)
        Me.ItemCheckUserName.MaxSize = New System.Drawing.Size(86, 26)
        Me.ItemCheckUserName.MinSize = New System.Drawing.Size(86, 26)
        Me.ItemCheckUserName.Name = "ItemCheckUserName"
        Me.ItemCheckUserName.Size = New System.Drawing.Size(86, 26)
        Me.ItemCheckUserName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemCheckUserName.TextVisible = False
        '
        'ItemWindowsAuth
        '
        Me.ItemWindowsAuth.Control = Me.optWindowsAuth
        Me.ItemWindowsAuth.Location = New System.Drawing.Point(0, 43)
        Me.ItemWindowsAuth.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemWindowsAuth.MinSize = New System.Drawing.Size(1, 24)
        Me.ItemWindowsAuth.Name = "ItemWindowsAuth"
        Me.ItemWindowsAuth.Size = New System.Drawing.Size(582, 24)
        Me.ItemWindowsAuth.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemWindowsAuth.TextVisible = False
        '
        'ItemDataBaseAuth
        '
        Me.ItemDataBaseAuth.Control = Me.optDataBaseAuth
        Me.ItemDataBaseAuth.Location = New System.Drawing.Point(0, 67)
        Me.ItemDataBaseAuth.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemDataBaseAuth.MinSize = New System.Drawing.Size(1, 24)
        Me.ItemDataBaseAuth.Name = "ItemDataBaseAuth"
        Me.ItemDataBaseAuth.Size = New System.Drawing.Size(582, 24)
        Me.ItemDataBaseAuth.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemDataBaseAuth.TextVisible = False
        '
        'ItemPass1
        '
        Me.ItemPass1.Control = Me.txtPass1
        Me.ItemPass1.Location = New System.Drawing.Point(0, 91)
        Me.ItemPass1.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemPass1.MinSize = New System.Drawing.Size(200, 24)
        Me.ItemPass1.Name = "ItemPass1"
        Me.ItemPass1.Size = New System.Drawing.Size(582, 24)
        Me.ItemPass1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemPass1.Text = "Kennwort"
        Me.ItemPass1.TextSize = New System.Drawing.Size(100, 13)
        '
        'ItemPass2
        '
        Me.ItemPass2.Control = Me.txtPass2
        Me.ItemPass2.Location = New System.Drawing.Point(0, 115)
        Me.ItemPass2.MaxSize = New System.Drawing.Size(0, 24)
        Me.ItemPass2.MinSize = New System.Drawing.Size(200, 24)
        Me.ItemPass2.Name = "ItemPass2"
        Me.ItemPass2.Size = New System.Drawing.Size(582, 24)
        Me.ItemPass2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemPass2.Text = "Kennwort bestätigen"
        Me.ItemPass2.TextSize = New System.Drawing.Size(100, 13)
        '
        'ItemRemark
        '
        Me.ItemRemark.Control = Me.txtRemark
        Me.ItemRemark.Location = New System.Drawing.Point(0, 139)
        Me.ItemRemark.MaxSize = New System.Drawing.Size(0, 64)
        Me.ItemRemark.MinSize = New System.Drawing.Size(200, 64)
        Me.ItemRemark.Name = "ItemRemark"
        Me.ItemRemark.Size = New System.Drawing.Size(582, 64)
        Me.ItemRemark.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.ItemRemark.Text = "Bemerkungen"
        Me.ItemRemark.TextSize = New System.Drawing.Size(100, 13)
        '
        'GruppeRechte
        '
        Me.GruppeRechte.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.ItemRechte})
        Me.GruppeRechte.Location = New System.Drawing.Point(0, 203)
        Me.GruppeRechte.Name = "GruppeRechte"
        Me.GruppeRechte.Size = New System.Drawing.Size(582, 254)
        Me.GruppeRechte.Text = "Nutzerrechte"
        '
        'ItemRechte
        '
        Me.ItemRechte.Control = Me.lstUserRights
        Me.ItemRechte.Location = New System.Drawing.Point(0, 0)
        Me.ItemRechte.Name = "ItemRechte"
        Me.ItemRechte.Size = New System.Drawing.Size(574, 225)
        Me.ItemRechte.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit der Schaltfläche zum Schließen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = False
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 512)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&Schließen"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(834, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmEditUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 556)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.Name = "frmEditUser"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerverwaltung"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.lst_User, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnmeldename.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optWindowsAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optDataBaseAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPass1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPass2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemark.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstUserRights, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterSenkrecht, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemUserInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemAnmeldename, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemSearchUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemCheckUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemWindowsAuth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemDataBaseAuth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemPass1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemPass2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemRemark, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GruppeRechte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemRechte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As Standard.Controls.DevEx.FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lst_User As DevExpress.XtraEditors.ImageListBoxControl
    Friend WithEvents lblUserInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAnmeldename As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnSearchUser As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCheckUserName As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents optWindowsAuth As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents optDataBaseAuth As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtPass1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPass2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRemark As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lstUserRights As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents GruppeBenutzer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemBenutzer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterSenkrecht As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents GruppeDetails As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemUserInfo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemAnmeldename As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemSearchUser As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemCheckUserName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemWindowsAuth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemDataBaseAuth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemPass1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemPass2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemRemark As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GruppeRechte As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ItemRechte As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider

End Class
End Namespace
