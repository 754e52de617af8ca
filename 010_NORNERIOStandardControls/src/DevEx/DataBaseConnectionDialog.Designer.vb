Imports DevExpress.XtraEditors

Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DataBaseConnectionDialog
    Inherits ctlBase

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
        LayoutMain = New DevExpress.XtraLayout.LayoutControl()
        rgpTyp = New DevExpress.XtraEditors.RadioGroup()
        cboServer = New DevExpress.XtraEditors.ComboBoxEdit()
        cboAuth = New DevExpress.XtraEditors.ComboBoxEdit()
        txtUserName = New DevExpress.XtraEditors.TextEdit()
        txtPassword = New DevExpress.XtraEditors.TextEdit()
        chkSavePassword = New DevExpress.XtraEditors.CheckEdit()
        cboDataBases = New DevExpress.XtraEditors.ComboBoxEdit()
        txtSQLiteDatei = New DevExpress.XtraEditors.ButtonEdit()
        cmdDataBaseTest = New DevExpress.XtraEditors.SimpleButton()
        Root = New DevExpress.XtraLayout.LayoutControlGroup()
        itemTyp = New DevExpress.XtraLayout.LayoutControlItem()
        grpServer = New DevExpress.XtraLayout.LayoutControlGroup()
        itemServer = New DevExpress.XtraLayout.LayoutControlItem()
        itemAuth = New DevExpress.XtraLayout.LayoutControlItem()
        itemBenutzer = New DevExpress.XtraLayout.LayoutControlItem()
        itemKennwort = New DevExpress.XtraLayout.LayoutControlItem()
        itemKennwortSpeichern = New DevExpress.XtraLayout.LayoutControlItem()
        itemDatenbank = New DevExpress.XtraLayout.LayoutControlItem()
        grpCompact = New DevExpress.XtraLayout.LayoutControlGroup()
        itemSQLiteDatei = New DevExpress.XtraLayout.LayoutControlItem()
        spaceTest = New DevExpress.XtraLayout.EmptySpaceItem()
        itemTest = New DevExpress.XtraLayout.LayoutControlItem()
        spaceRest = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).BeginInit()
        LayoutMain.SuspendLayout()
        CType(rgpTyp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboAuth.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(chkSavePassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cboDataBases.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(txtSQLiteDatei.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTyp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grpServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKennwort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemKennwortSpeichern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemDatenbank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(grpCompact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemSQLiteDatei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(itemTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(spaceRest, System.ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' LayoutMain
        ' 
        LayoutMain.Controls.Add(rgpTyp)
        LayoutMain.Controls.Add(cboServer)
        LayoutMain.Controls.Add(cboAuth)
        LayoutMain.Controls.Add(txtUserName)
        LayoutMain.Controls.Add(txtPassword)
        LayoutMain.Controls.Add(chkSavePassword)
        LayoutMain.Controls.Add(cboDataBases)
        LayoutMain.Controls.Add(txtSQLiteDatei)
        LayoutMain.Controls.Add(cmdDataBaseTest)
        LayoutMain.Dock = DockStyle.Fill
        LayoutMain.Location = New Point(0, 0)
        LayoutMain.Name = "LayoutMain"
        LayoutMain.Root = Root
        LayoutMain.Size = New Size(428, 314)
        LayoutMain.TabIndex = 0
        ' 
        ' rgpTyp
        ' 
        rgpTyp.Location = New Point(12, 12)
        rgpTyp.Name = "rgpTyp"
        rgpTyp.Properties.AccessibleDescription = "Legt fest, ob eine Datenbank auf einem SQL Server oder eine SQL Server Compact-Datei verwendet wird."
        rgpTyp.Properties.AccessibleName = "Datenbanktyp"
        rgpTyp.Properties.Columns = 2
        rgpTyp.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(0, "SQL Server Stan&dard"), New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "SQ&Lite-Datei")})
        rgpTyp.Size = New Size(404, 26)
        rgpTyp.StyleController = LayoutMain
        rgpTyp.TabIndex = 0
        ' 
        ' cboServer
        ' 
        cboServer.Location = New Point(112, 66)
        cboServer.Name = "cboServer"
        cboServer.Properties.AccessibleDescription = "Name und Instanz des SQL Servers. Der Eintrag zum Suchen ermittelt die im Netz erreichbaren Server."
        cboServer.Properties.AccessibleName = "Servername"
        cboServer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboServer.Size = New Size(292, 20)
        cboServer.StyleController = LayoutMain
        cboServer.TabIndex = 1
        ' 
        ' cboAuth
        ' 
        cboAuth.Location = New Point(112, 91)
        cboAuth.Name = "cboAuth"
        cboAuth.Properties.AccessibleDescription = "Legt fest, ob die Anmeldung über Windows oder über einen SQL-Server-Benutzer erfolgt."
        cboAuth.Properties.AccessibleName = "Authentifizierung"
        cboAuth.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        cboAuth.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        cboAuth.Size = New Size(292, 20)
        cboAuth.StyleController = LayoutMain
        cboAuth.TabIndex = 2
        ' 
        ' txtUserName
        ' 
        txtUserName.Location = New Point(112, 116)
        txtUserName.Name = "txtUserName"
        txtUserName.Properties.AccessibleDescription = "Benutzername für die SQL-Server-Authentifizierung."
        txtUserName.Properties.AccessibleName = "Benutzername"
        txtUserName.Size = New Size(292, 20)
        txtUserName.StyleController = LayoutMain
        txtUserName.TabIndex = 3
        ' 
        ' txtPassword
        ' 
        txtPassword.Location = New Point(112, 141)
        txtPassword.Name = "txtPassword"
        txtPassword.Properties.AccessibleDescription = "Kennwort für die SQL-Server-Authentifizierung."
        txtPassword.Properties.AccessibleName = "Kennwort"
        txtPassword.Properties.UseSystemPasswordChar = True
        txtPassword.Size = New Size(292, 20)
        txtPassword.StyleController = LayoutMain
        txtPassword.TabIndex = 4
        ' 
        ' chkSavePassword
        ' 
        chkSavePassword.Location = New Point(112, 166)
        chkSavePassword.Name = "chkSavePassword"
        chkSavePassword.Properties.AccessibleDescription = "Speichert das Kennwort für die nächste Anmeldung."
        chkSavePassword.Properties.AccessibleName = "Kennwort speichern"
        chkSavePassword.Properties.Caption = "Kennwort speiche&rn"
        chkSavePassword.Size = New Size(292, 20)
        chkSavePassword.StyleController = LayoutMain
        chkSavePassword.TabIndex = 5
        ' 
        ' cboDataBases
        ' 
        cboDataBases.Location = New Point(112, 191)
        cboDataBases.Name = "cboDataBases"
        cboDataBases.Properties.AccessibleDescription = "Datenbank auf dem gewählten Server. Die Schaltfläche liest die vorhandenen Datenbanken neu ein."
        cboDataBases.Properties.AccessibleName = "Datenbank"
        cboDataBases.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Redo)})
        cboDataBases.Size = New Size(292, 20)
        cboDataBases.StyleController = LayoutMain
        cboDataBases.TabIndex = 6
        ' 
        ' txtSQLiteDatei
        ' 
        txtSQLiteDatei.Location = New Point(112, 241)
        txtSQLiteDatei.Name = "txtSQLiteDatei"
        txtSQLiteDatei.Properties.AccessibleDescription = "Pfad der SQL Server Compact-Datei. Die Schaltfläche öffnet die Dateiauswahl."
        txtSQLiteDatei.Properties.AccessibleName = "Datenbankdatei"
        txtSQLiteDatei.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Redo)})
        txtSQLiteDatei.Size = New Size(292, 20)
        txtSQLiteDatei.StyleController = LayoutMain
        txtSQLiteDatei.TabIndex = 7
        ' 
        ' cmdDataBaseTest
        ' 
        cmdDataBaseTest.AccessibleDescription = "Baut mit den eingetragenen Angaben eine Verbindung auf und meldet das Ergebnis."
        cmdDataBaseTest.AccessibleName = "Verbindung testen"
        cmdDataBaseTest.Location = New Point(241, 267)
        cmdDataBaseTest.Name = "cmdDataBaseTest"
        cmdDataBaseTest.Size = New Size(175, 22)
        cmdDataBaseTest.StyleController = LayoutMain
        cmdDataBaseTest.TabIndex = 8
        cmdDataBaseTest.Text = "&Verbindung testen"
        ' 
        ' Root
        ' 
        Root.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.True
        Root.GroupBordersVisible = False
        Root.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemTyp, grpServer, grpCompact, spaceTest, itemTest, spaceRest})
        Root.Name = "Root"
        Root.Size = New Size(428, 314)
        Root.TextVisible = False
        ' 
        ' itemTyp
        ' 
        itemTyp.Control = rgpTyp
        itemTyp.Location = New Point(0, 0)
        itemTyp.Name = "itemTyp"
        itemTyp.Size = New Size(408, 30)
        itemTyp.TextVisible = False
        ' 
        ' grpServer
        ' 
        grpServer.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemServer, itemAuth, itemBenutzer, itemKennwort, itemKennwortSpeichern, itemDatenbank})
        grpServer.Location = New Point(0, 30)
        grpServer.Name = "grpServer"
        grpServer.Size = New Size(408, 175)
        grpServer.Text = "SQL Server"
        ' 
        ' itemServer
        ' 
        itemServer.Control = cboServer
        itemServer.Location = New Point(0, 0)
        itemServer.Name = "itemServer"
        itemServer.Size = New Size(384, 25)
        itemServer.Text = "&Servername"
        ' 
        ' itemAuth
        ' 
        itemAuth.Control = cboAuth
        itemAuth.Location = New Point(0, 25)
        itemAuth.Name = "itemAuth"
        itemAuth.Size = New Size(384, 25)
        itemAuth.Text = "&Authentifizierung"
        ' 
        ' itemBenutzer
        ' 
        itemBenutzer.Control = txtUserName
        itemBenutzer.Location = New Point(0, 50)
        itemBenutzer.Name = "itemBenutzer"
        itemBenutzer.Size = New Size(384, 25)
        itemBenutzer.Text = "Ben&utzername"
        ' 
        ' itemKennwort
        ' 
        itemKennwort.Control = txtPassword
        itemKennwort.Location = New Point(0, 75)
        itemKennwort.Name = "itemKennwort"
        itemKennwort.Size = New Size(384, 25)
        itemKennwort.Text = "&Kennwort"
        ' 
        ' itemKennwortSpeichern
        ' 
        itemKennwortSpeichern.Control = chkSavePassword
        itemKennwortSpeichern.Location = New Point(0, 100)
        itemKennwortSpeichern.Name = "itemKennwortSpeichern"
        itemKennwortSpeichern.Size = New Size(384, 25)
        itemKennwortSpeichern.TextVisible = False
        ' 
        ' itemDatenbank
        ' 
        itemDatenbank.Control = cboDataBases
        itemDatenbank.Location = New Point(0, 125)
        itemDatenbank.Name = "itemDatenbank"
        itemDatenbank.Size = New Size(384, 25)
        itemDatenbank.Text = "Daten&bank"
        ' 
        ' grpCompact
        ' 
        grpCompact.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {itemSQLiteDatei})
        grpCompact.Location = New Point(0, 205)
        grpCompact.Name = "grpCompact"
        grpCompact.Size = New Size(408, 50)
        grpCompact.Text = "SQL Server Compact"
        ' 
        ' itemSQLiteDatei
        ' 
        itemSQLiteDatei.Control = txtSQLiteDatei
        itemSQLiteDatei.Location = New Point(0, 0)
        itemSQLiteDatei.Name = "itemSQLiteDatei"
        itemSQLiteDatei.Size = New Size(384, 25)
        itemSQLiteDatei.Text = "Datenbankda&tei"
        ' 
        ' spaceTest
        ' 
        spaceTest.AllowHotTrack = False
        spaceTest.Location = New Point(0, 255)
        spaceTest.Name = "spaceTest"
        spaceTest.Size = New Size(229, 29)
        ' 
        ' itemTest
        ' 
        itemTest.Control = cmdDataBaseTest
        itemTest.Location = New Point(229, 255)
        itemTest.MaxSize = New Size(179, 29)
        itemTest.MinSize = New Size(179, 29)
        itemTest.Name = "itemTest"
        itemTest.Size = New Size(179, 29)
        itemTest.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        itemTest.TextVisible = False
        ' 
        ' spaceRest
        ' 
        spaceRest.AllowHotTrack = False
        spaceRest.Location = New Point(0, 284)
        spaceRest.Name = "spaceRest"
        spaceRest.Size = New Size(408, 10)
        ' 
        ' DataBaseConnectionDialog
        ' 
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(LayoutMain)
        Me.Name = "DataBaseConnectionDialog"
        Me.Size = New Size(428, 314)
        CType(LayoutMain, System.ComponentModel.ISupportInitialize).EndInit()
        LayoutMain.ResumeLayout(False)
        CType(rgpTyp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboAuth.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(chkSavePassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cboDataBases.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(txtSQLiteDatei.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemTyp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(grpServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemAuth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemKennwort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemKennwortSpeichern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemDatenbank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(grpCompact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemSQLiteDatei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(spaceTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(itemTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(spaceRest, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents LayoutMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Root As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents rgpTyp As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents cboServer As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents cboAuth As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtUserName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPassword As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkSavePassword As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cboDataBases As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtSQLiteDatei As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents cmdDataBaseTest As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents itemTyp As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpServer As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemServer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemAuth As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemBenutzer As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKennwort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemKennwortSpeichern As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents itemDatenbank As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents grpCompact As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents itemSQLiteDatei As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceTest As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents itemTest As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents spaceRest As DevExpress.XtraLayout.EmptySpaceItem

End Class
End Namespace
