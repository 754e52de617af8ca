<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
        Me.HeaderEinstellungen = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.ButtonSpecHeaderGroup5 = New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup()
        Me.chkNoShowUserList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoShowServerName = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoDataBaseConnectionDialog = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoBrowserConnection = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoSplashScreen = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoAutoCheckUpdate = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.chkNoLastDataBaseList = New ComponentFactory.Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonManager = New ComponentFactory.Krypton.Toolkit.KryptonManager(Me.components)
        CType(Me.HeaderEinstellungen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeaderEinstellungen.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderEinstellungen.Panel.SuspendLayout()
        Me.HeaderEinstellungen.SuspendLayout()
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
        Me.FormFooter.HelpButtonVisible = True
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
        Me.FormFooter.Location = New System.Drawing.Point(0, 260)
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
        Me.FormFooter.Size = New System.Drawing.Size(384, 38)
        Me.FormFooter.TabIndex = 0
        '
        'HeaderEinstellungen
        '
        Me.HeaderEinstellungen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.HeaderEinstellungen.ButtonSpecs.AddRange(New ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup() {Me.ButtonSpecHeaderGroup5})
        Me.HeaderEinstellungen.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.HeaderEinstellungen.HeaderVisibleSecondary = False
        Me.HeaderEinstellungen.Location = New System.Drawing.Point(12, 19)
        Me.HeaderEinstellungen.Margin = New System.Windows.Forms.Padding(3, 10, 3, 3)
        Me.HeaderEinstellungen.Name = "HeaderEinstellungen"
        '
        'HeaderEinstellungen.Panel
        '
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoShowUserList)
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoShowServerName)
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoLastDataBaseList)
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoDataBaseConnectionDialog)
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoBrowserConnection)
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoSplashScreen)
        Me.HeaderEinstellungen.Panel.Controls.Add(Me.chkNoAutoCheckUpdate)
        Me.HeaderEinstellungen.Size = New System.Drawing.Size(360, 222)
        Me.HeaderEinstellungen.TabIndex = 0
        Me.HeaderEinstellungen.ValuesPrimary.Heading = "Einstellungen"
        Me.HeaderEinstellungen.ValuesPrimary.Image = Nothing
        '
        'ButtonSpecHeaderGroup5
        '
        Me.ButtonSpecHeaderGroup5.Enabled = ComponentFactory.Krypton.Toolkit.ButtonEnabled.[False]
        Me.ButtonSpecHeaderGroup5.UniqueName = "44F31D07DE744A8B8C93017644C870A6"
        '
        'chkNoShowUserList
        '
        Me.chkNoShowUserList.Location = New System.Drawing.Point(15, 118)
        Me.chkNoShowUserList.Name = "chkNoShowUserList"
        Me.chkNoShowUserList.Size = New System.Drawing.Size(211, 20)
        Me.chkNoShowUserList.TabIndex = 4
        Me.chkNoShowUserList.Tag = "NoShowUserList"
        Me.chkNoShowUserList.Values.Text = "Anmeldedialog ohne Benutzerliste"
        '
        'chkNoShowServerName
        '
        Me.chkNoShowServerName.Location = New System.Drawing.Point(15, 92)
        Me.chkNoShowServerName.Name = "chkNoShowServerName"
        Me.chkNoShowServerName.Size = New System.Drawing.Size(309, 20)
        Me.chkNoShowServerName.TabIndex = 3
        Me.chkNoShowServerName.Tag = "NoShowServerName"
        Me.chkNoShowServerName.Values.Text = "Keine Informationen zum Datenbankserver anzeigen"
        '
        'chkNoDataBaseConnectionDialog
        '
        Me.chkNoDataBaseConnectionDialog.Location = New System.Drawing.Point(15, 66)
        Me.chkNoDataBaseConnectionDialog.Name = "chkNoDataBaseConnectionDialog"
        Me.chkNoDataBaseConnectionDialog.Size = New System.Drawing.Size(284, 20)
        Me.chkNoDataBaseConnectionDialog.TabIndex = 2
        Me.chkNoDataBaseConnectionDialog.Tag = "NoDataBaseConnectionDialog"
        Me.chkNoDataBaseConnectionDialog.Values.Text = "Keinen Datenbank-Verbindungsdialog anzeigen"
        '
        'chkNoBrowserConnection
        '
        Me.chkNoBrowserConnection.Location = New System.Drawing.Point(15, 144)
        Me.chkNoBrowserConnection.Name = "chkNoBrowserConnection"
        Me.chkNoBrowserConnection.Size = New System.Drawing.Size(301, 20)
        Me.chkNoBrowserConnection.TabIndex = 5
        Me.chkNoBrowserConnection.Tag = "NoBrowserConnection"
        Me.chkNoBrowserConnection.Values.Text = "Keine Internetverbindung mit integriertem Browser"
        '
        'chkNoSplashScreen
        '
        Me.chkNoSplashScreen.Location = New System.Drawing.Point(15, 40)
        Me.chkNoSplashScreen.Name = "chkNoSplashScreen"
        Me.chkNoSplashScreen.Size = New System.Drawing.Size(198, 20)
        Me.chkNoSplashScreen.TabIndex = 1
        Me.chkNoSplashScreen.Tag = "NoSplashScreen"
        Me.chkNoSplashScreen.Values.Text = "Keinen Startbildschirm anzeigen"
        '
        'chkNoAutoCheckUpdate
        '
        Me.chkNoAutoCheckUpdate.Location = New System.Drawing.Point(15, 14)
        Me.chkNoAutoCheckUpdate.Name = "chkNoAutoCheckUpdate"
        Me.chkNoAutoCheckUpdate.Size = New System.Drawing.Size(222, 20)
        Me.chkNoAutoCheckUpdate.TabIndex = 0
        Me.chkNoAutoCheckUpdate.Tag = "NoAutoCheckUpdate"
        Me.chkNoAutoCheckUpdate.Values.Text = "Keine automatische Update-Prüfung"
        '
        'chkNoLastDataBaseList
        '
        Me.chkNoLastDataBaseList.Location = New System.Drawing.Point(15, 170)
        Me.chkNoLastDataBaseList.Name = "chkNoLastDataBaseList"
        Me.chkNoLastDataBaseList.Size = New System.Drawing.Size(325, 20)
        Me.chkNoLastDataBaseList.TabIndex = 6
        Me.chkNoLastDataBaseList.Tag = "AllowRepeatedStart"
        Me.chkNoLastDataBaseList.Values.Text = "Liste der zuletzt verwendeten Datenbanken ausblenden"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(384, 298)
        Me.Controls.Add(Me.HeaderEinstellungen)
        Me.Controls.Add(Me.FormFooter)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
        CType(Me.HeaderEinstellungen.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderEinstellungen.Panel.ResumeLayout(False)
        Me.HeaderEinstellungen.Panel.PerformLayout()
        CType(Me.HeaderEinstellungen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderEinstellungen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
    Friend WithEvents HeaderEinstellungen As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents ButtonSpecHeaderGroup5 As ComponentFactory.Krypton.Toolkit.ButtonSpecHeaderGroup
    Friend WithEvents chkNoShowUserList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoShowServerName As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoDataBaseConnectionDialog As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoBrowserConnection As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoSplashScreen As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoAutoCheckUpdate As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkNoLastDataBaseList As ComponentFactory.Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonManager As ComponentFactory.Krypton.Toolkit.KryptonManager

End Class
