<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogDataBaseConnection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogDataBaseConnection))
        Dim DataBaseConnectionProperties3 As NORNERIO.Standard.Controls.DataBaseConnectionProperties = New NORNERIO.Standard.Controls.DataBaseConnectionProperties
        Dim DataBaseConnectionProperties4 As NORNERIO.Standard.Controls.DataBaseConnectionProperties = New NORNERIO.Standard.Controls.DataBaseConnectionProperties
        Me.WizardControl = New WizardBase.WizardControl
        Me.Step1 = New WizardBase.StartStep
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dlgDataBaseConnection = New NORNERIO.Standard.Controls.DataBaseConnectionDialog
        Me.DataBaseConnectionDialog1 = New NORNERIO.Standard.Controls.DataBaseConnectionDialog
        Me.HelpProvider = New System.Windows.Forms.HelpProvider
        Me.Step1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButtonEnabled = False
        Me.WizardControl.BackButtonVisible = False
        Me.WizardControl.CancelButtonEnabled = True
        Me.WizardControl.CancelButtonText = "&Abbrechen"
        Me.WizardControl.CancelButtonVisible = True
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.EulaButtonEnabled = True
        Me.WizardControl.EulaButtonText = "eula"
        Me.WizardControl.EulaButtonVisible = False
        Me.WizardControl.FinishButtonText = "&OK"
        Me.WizardControl.HelpButtonEnabled = False
        Me.WizardControl.HelpButtonText = "&Hilfe"
        Me.WizardControl.HelpButtonVisible = True
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButtonEnabled = True
        Me.WizardControl.NextButtonVisible = True
        Me.WizardControl.Size = New System.Drawing.Size(575, 373)
        Me.WizardControl.WizardSteps.AddRange(New WizardBase.WizardStep() {Me.Step1})
        '
        'Step1
        '
        Me.Step1.BindingImage = Nothing
        Me.Step1.Controls.Add(Me.Panel1)
        Me.Step1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Step1.Icon = CType(resources.GetObject("Step1.Icon"), System.Drawing.Image)
        Me.Step1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Step1.LeftPair = CType(resources.GetObject("Step1.LeftPair"), WizardBase.ColorPair)
        Me.Step1.Name = "Step1"
        Me.Step1.Subtitle = "Bitte legen Sie die Verbindungseigenschaften zur Datenbank fest."
        Me.Step1.SubtitleAppearence = CType(resources.GetObject("Step1.SubtitleAppearence"), WizardBase.TextAppearence)
        Me.Step1.Title = "Datenbankverbindung festlegen"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.dlgDataBaseConnection)
        Me.Panel1.Location = New System.Drawing.Point(176, 53)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(388, 278)
        Me.Panel1.TabIndex = 1
        '
        'dlgDataBaseConnection
        '
        Me.dlgDataBaseConnection.AllowSDFDatabase = True
        Me.dlgDataBaseConnection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dlgDataBaseConnection.InitialCatalog = ""
        Me.dlgDataBaseConnection.IntegratedSecurity = True
        Me.dlgDataBaseConnection.Location = New System.Drawing.Point(0, 0)
        Me.dlgDataBaseConnection.Margin = New System.Windows.Forms.Padding(4)
        Me.dlgDataBaseConnection.Name = "dlgDataBaseConnection"
        Me.dlgDataBaseConnection.Password = ""
        Me.dlgDataBaseConnection.SavePassword = False
        Me.dlgDataBaseConnection.SDFFile = ""
        Me.dlgDataBaseConnection.SDFInitTableName = ""
        Me.dlgDataBaseConnection.ServerName = ""
        Me.dlgDataBaseConnection.Size = New System.Drawing.Size(388, 278)
        Me.dlgDataBaseConnection.TabIndex = 0
        Me.dlgDataBaseConnection.UserID = ""
        DataBaseConnectionProperties3.InitialCatalog = ""
        DataBaseConnectionProperties3.IntegratedSecurity = True
        DataBaseConnectionProperties3.Password = ""
        DataBaseConnectionProperties3.SavePassword = False
        DataBaseConnectionProperties3.AttachDBFilename = ""
        DataBaseConnectionProperties3.ServerName = ""
        DataBaseConnectionProperties3.UserID = ""
        Me.dlgDataBaseConnection.Values = DataBaseConnectionProperties3
        '
        'DataBaseConnectionDialog1
        '
        Me.DataBaseConnectionDialog1.AllowSDFDatabase = True
        Me.DataBaseConnectionDialog1.InitialCatalog = ""
        Me.DataBaseConnectionDialog1.IntegratedSecurity = True
        Me.DataBaseConnectionDialog1.Location = New System.Drawing.Point(172, 62)
        Me.DataBaseConnectionDialog1.Margin = New System.Windows.Forms.Padding(4)
        Me.DataBaseConnectionDialog1.Name = "DataBaseConnectionDialog1"
        Me.DataBaseConnectionDialog1.Password = ""
        Me.DataBaseConnectionDialog1.SavePassword = False
        Me.DataBaseConnectionDialog1.SDFFile = ""
        Me.DataBaseConnectionDialog1.SDFInitTableName = ""
        Me.DataBaseConnectionDialog1.ServerName = ""
        Me.DataBaseConnectionDialog1.Size = New System.Drawing.Size(391, 183)
        Me.DataBaseConnectionDialog1.TabIndex = 0
        Me.DataBaseConnectionDialog1.UserID = ""
        DataBaseConnectionProperties4.InitialCatalog = ""
        DataBaseConnectionProperties4.IntegratedSecurity = True
        DataBaseConnectionProperties4.Password = ""
        DataBaseConnectionProperties4.SavePassword = False
        DataBaseConnectionProperties4.AttachDBFilename = ""
        DataBaseConnectionProperties4.ServerName = ""
        DataBaseConnectionProperties4.UserID = ""
        Me.DataBaseConnectionDialog1.Values = DataBaseConnectionProperties4
        '
        'DialogDataBaseConnection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(575, 373)
        Me.Controls.Add(Me.WizardControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogDataBaseConnection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Datenbankverbindung festlegen"
        Me.Step1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dlgDataBaseConnection As NORNERIO.Standard.Controls.DataBaseConnectionDialog
    Friend WithEvents Step1 As WizardBase.StartStep
    Friend WithEvents WizardControl As WizardBase.WizardControl
    Friend WithEvents DataBaseConnectionDialog1 As NORNERIO.Standard.Controls.DataBaseConnectionDialog
    Friend WithEvents HelpProvider As System.Windows.Forms.HelpProvider
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
