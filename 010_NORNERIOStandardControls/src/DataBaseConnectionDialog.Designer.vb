<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataBaseConnectionDialog
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.lblServerName = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboServer = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.lblAuth = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.txtUserName = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.txtPassword = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.lblUserName = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.lblPassword = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboDataBases = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.cmdDataBaseTest = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.lblDataBase = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.cboAuth = New ComponentFactory.Krypton.Toolkit.KryptonComboBox()
        Me.chkSavePassword = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.optSQLServerSTD = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optSQLServerCE = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.txtSDFDatabase = New ComponentFactory.Krypton.Toolkit.KryptonTextBox()
        Me.Label1 = New ComponentFactory.Krypton.Toolkit.KryptonLabel()
        Me.btnSelectFile = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        Me.Panel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.cmdCheckDataBase = New ComponentFactory.Krypton.Toolkit.KryptonButton()
        CType(Me.cboServer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDataBases, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAuth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblServerName
        '
        Me.lblServerName.Location = New System.Drawing.Point(28, 26)
        Me.lblServerName.Name = "lblServerName"
        Me.lblServerName.Size = New System.Drawing.Size(75, 20)
        Me.lblServerName.TabIndex = 1
        Me.lblServerName.Values.Text = "Servername"
        '
        'cboServer
        '
        Me.cboServer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboServer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboServer.DropDownWidth = 261
        Me.cboServer.FormattingEnabled = True
        Me.cboServer.Location = New System.Drawing.Point(159, 23)
        Me.cboServer.Name = "cboServer"
        Me.cboServer.Size = New System.Drawing.Size(261, 21)
        Me.cboServer.TabIndex = 2
        '
        'lblAuth
        '
        Me.lblAuth.Location = New System.Drawing.Point(28, 53)
        Me.lblAuth.Name = "lblAuth"
        Me.lblAuth.Size = New System.Drawing.Size(105, 20)
        Me.lblAuth.TabIndex = 3
        Me.lblAuth.Values.Text = "Authentifizierung"
        '
        'txtUserName
        '
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Location = New System.Drawing.Point(185, 77)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(235, 23)
        Me.txtUserName.TabIndex = 6
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(185, 103)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(9679)
        Me.txtPassword.Size = New System.Drawing.Size(235, 23)
        Me.txtPassword.TabIndex = 8
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'lblUserName
        '
        Me.lblUserName.Location = New System.Drawing.Point(47, 80)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(89, 20)
        Me.lblUserName.TabIndex = 5
        Me.lblUserName.Values.Text = "Benutzername"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(47, 106)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(63, 20)
        Me.lblPassword.TabIndex = 7
        Me.lblPassword.Values.Text = "Kennwort"
        '
        'cboDataBases
        '
        Me.cboDataBases.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDataBases.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboDataBases.DropDownWidth = 261
        Me.cboDataBases.FormattingEnabled = True
        Me.cboDataBases.Location = New System.Drawing.Point(159, 154)
        Me.cboDataBases.Name = "cboDataBases"
        Me.cboDataBases.Size = New System.Drawing.Size(222, 21)
        Me.cboDataBases.TabIndex = 11
        '
        'cmdDataBaseTest
        '
        Me.cmdDataBaseTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDataBaseTest.Location = New System.Drawing.Point(306, 233)
        Me.cmdDataBaseTest.Name = "cmdDataBaseTest"
        Me.cmdDataBaseTest.Size = New System.Drawing.Size(114, 25)
        Me.cmdDataBaseTest.TabIndex = 17
        Me.cmdDataBaseTest.Values.Text = "&Verbindung testen"
        '
        'lblDataBase
        '
        Me.lblDataBase.Location = New System.Drawing.Point(28, 155)
        Me.lblDataBase.Name = "lblDataBase"
        Me.lblDataBase.Size = New System.Drawing.Size(70, 20)
        Me.lblDataBase.TabIndex = 10
        Me.lblDataBase.Values.Text = "Datenbank"
        '
        'cboAuth
        '
        Me.cboAuth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboAuth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAuth.DropDownWidth = 261
        Me.cboAuth.FormattingEnabled = True
        Me.cboAuth.Location = New System.Drawing.Point(159, 50)
        Me.cboAuth.Name = "cboAuth"
        Me.cboAuth.Size = New System.Drawing.Size(261, 21)
        Me.cboAuth.TabIndex = 4
        '
        'chkSavePassword
        '
        Me.chkSavePassword.Location = New System.Drawing.Point(185, 129)
        Me.chkSavePassword.Name = "chkSavePassword"
        Me.chkSavePassword.Size = New System.Drawing.Size(132, 20)
        Me.chkSavePassword.TabIndex = 9
        Me.chkSavePassword.Values.Text = "Kennwort speichern"
        '
        'optSQLServerSTD
        '
        Me.optSQLServerSTD.Location = New System.Drawing.Point(6, 3)
        Me.optSQLServerSTD.Name = "optSQLServerSTD"
        Me.optSQLServerSTD.Size = New System.Drawing.Size(134, 20)
        Me.optSQLServerSTD.TabIndex = 0
        Me.optSQLServerSTD.Values.Text = "SQL Server Standard"
        '
        'optSQLServerCE
        '
        Me.optSQLServerCE.Location = New System.Drawing.Point(6, 183)
        Me.optSQLServerCE.Name = "optSQLServerCE"
        Me.optSQLServerCE.Size = New System.Drawing.Size(134, 20)
        Me.optSQLServerCE.TabIndex = 13
        Me.optSQLServerCE.Values.Text = "SQL Server Compact"
        '
        'txtSDFDatabase
        '
        Me.txtSDFDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSDFDatabase.Location = New System.Drawing.Point(159, 207)
        Me.txtSDFDatabase.Name = "txtSDFDatabase"
        Me.txtSDFDatabase.Size = New System.Drawing.Size(222, 23)
        Me.txtSDFDatabase.TabIndex = 15
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(28, 210)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 14
        Me.Label1.Values.Text = "Datenbank"
        '
        'btnSelectFile
        '
        Me.btnSelectFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectFile.Location = New System.Drawing.Point(387, 206)
        Me.btnSelectFile.Name = "btnSelectFile"
        Me.btnSelectFile.Size = New System.Drawing.Size(33, 21)
        Me.btnSelectFile.TabIndex = 16
        Me.btnSelectFile.Values.Text = "..."
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdCheckDataBase)
        Me.Panel1.Controls.Add(Me.btnSelectFile)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtSDFDatabase)
        Me.Panel1.Controls.Add(Me.optSQLServerCE)
        Me.Panel1.Controls.Add(Me.optSQLServerSTD)
        Me.Panel1.Controls.Add(Me.chkSavePassword)
        Me.Panel1.Controls.Add(Me.cboAuth)
        Me.Panel1.Controls.Add(Me.lblDataBase)
        Me.Panel1.Controls.Add(Me.cmdDataBaseTest)
        Me.Panel1.Controls.Add(Me.cboDataBases)
        Me.Panel1.Controls.Add(Me.lblPassword)
        Me.Panel1.Controls.Add(Me.lblUserName)
        Me.Panel1.Controls.Add(Me.txtPassword)
        Me.Panel1.Controls.Add(Me.txtUserName)
        Me.Panel1.Controls.Add(Me.lblAuth)
        Me.Panel1.Controls.Add(Me.cboServer)
        Me.Panel1.Controls.Add(Me.lblServerName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.ControlClient
        Me.Panel1.Size = New System.Drawing.Size(428, 264)
        Me.Panel1.TabIndex = 17
        '
        'cmdCheckDataBase
        '
        Me.cmdCheckDataBase.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCheckDataBase.Location = New System.Drawing.Point(387, 154)
        Me.cmdCheckDataBase.Name = "cmdCheckDataBase"
        Me.cmdCheckDataBase.Size = New System.Drawing.Size(33, 21)
        Me.cmdCheckDataBase.TabIndex = 12
        Me.cmdCheckDataBase.Values.Text = "..."
        '
        'DataBaseConnectionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "DataBaseConnectionDialog"
        Me.Size = New System.Drawing.Size(428, 264)
        CType(Me.cboServer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDataBases, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAuth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblServerName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboServer As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents lblAuth As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtUserName As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents txtPassword As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents lblUserName As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents lblPassword As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboDataBases As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents cmdDataBaseTest As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents lblDataBase As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents cboAuth As ComponentFactory.Krypton.Toolkit.KryptonComboBox
    Friend WithEvents chkSavePassword As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents optSQLServerSTD As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optSQLServerCE As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtSDFDatabase As ComponentFactory.Krypton.Toolkit.KryptonTextBox
    Friend WithEvents Label1 As ComponentFactory.Krypton.Toolkit.KryptonLabel
    Friend WithEvents btnSelectFile As ComponentFactory.Krypton.Toolkit.KryptonButton
    Friend WithEvents Panel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents cmdCheckDataBase As ComponentFactory.Krypton.Toolkit.KryptonButton

End Class
