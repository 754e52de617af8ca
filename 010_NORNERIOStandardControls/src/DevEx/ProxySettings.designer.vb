Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProxySettings
    Inherits System.Windows.Forms.UserControl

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
        Me.ProxyPanel = New DevExpress.XtraEditors.XtraUserControl()
        Me.cboModus = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtAdresse = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPort = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtBenutzer = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtPasswort = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.cmdTestProxy = New DevExpress.XtraEditors.SimpleButton()
        Me.ProxyPanel.SuspendLayout()
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdresse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBenutzer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ProxyPanel
        '
        Me.ProxyPanel.Controls.Add(Me.cboModus)
        Me.ProxyPanel.Controls.Add(Me.txtAdresse)
        Me.ProxyPanel.Controls.Add(Me.txtPort)
        Me.ProxyPanel.Controls.Add(Me.txtBenutzer)
        Me.ProxyPanel.Controls.Add(Me.txtPasswort)
        Me.ProxyPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProxyPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProxyPanel.Name = "ProxyPanel"
        Me.ProxyPanel.Size = New System.Drawing.Size(400, 168)
        Me.ProxyPanel.TabIndex = 5
        '
        'cboModus
        '
        Me.cboModus.AccessibleDescriptionComboBox = ""
        Me.cboModus.AccessibleDescriptionLabel = ""
        Me.cboModus.AccessibleNameComboBox = ""
        Me.cboModus.AccessibleNameLabel = ""
        Me.cboModus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboModus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboModus.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.cboModus.IsLabelBold = False
        Me.cboModus.IsLabelVisible = True
        Me.cboModus.IsReadOnly = False
        Me.cboModus.Label = "Modus"
        Me.cboModus.LabelWidth = 80
        Me.cboModus.Location = New System.Drawing.Point(13, 10)
        Me.cboModus.Margin = New System.Windows.Forms.Padding(1)
        Me.cboModus.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboModus.Name = "cboModus"
        Me.cboModus.Size = New System.Drawing.Size(372, 21)
        Me.cboModus.TabIndex = 0
        Me.cboModus.Value = ""
        '
        'txtAdresse
        '
        Me.txtAdresse.AccessibleDescriptionLabel = ""
        Me.txtAdresse.AccessibleDescriptionTextBox = ""
        Me.txtAdresse.AccessibleNameLabel = ""
        Me.txtAdresse.AccessibleNameTextBox = ""
        Me.txtAdresse.AllowedChars = ""
        Me.txtAdresse.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdresse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtAdresse.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtAdresse.IsLabelBold = False
        Me.txtAdresse.IsLabelVisible = True
        Me.txtAdresse.IsReadOnly = False
        Me.txtAdresse.Label = "Adresse"
        Me.txtAdresse.LabelWidth = 80
        Me.txtAdresse.Location = New System.Drawing.Point(13, 33)
        Me.txtAdresse.Margin = New System.Windows.Forms.Padding(1)
        Me.txtAdresse.MaxLength = 0
        Me.txtAdresse.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtAdresse.Name = "txtAdresse"
        Me.txtAdresse.Size = New System.Drawing.Size(372, 21)
        Me.txtAdresse.TabIndex = 1
        Me.txtAdresse.Value = ""
        '
        'txtPort
        '
        Me.txtPort.AccessibleDescriptionLabel = ""
        Me.txtPort.AccessibleDescriptionTextBox = ""
        Me.txtPort.AccessibleNameLabel = ""
        Me.txtPort.AccessibleNameTextBox = ""
        Me.txtPort.AllowedChars = "0123456789"
        Me.txtPort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPort.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPort.IsLabelBold = False
        Me.txtPort.IsLabelVisible = True
        Me.txtPort.IsReadOnly = False
        Me.txtPort.Label = "Port"
        Me.txtPort.LabelWidth = 80
        Me.txtPort.Location = New System.Drawing.Point(13, 56)
        Me.txtPort.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPort.MaxLength = 0
        Me.txtPort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(150, 21)
        Me.txtPort.TabIndex = 2
        Me.txtPort.Value = ""
        '
        'txtBenutzer
        '
        Me.txtBenutzer.AccessibleDescriptionLabel = ""
        Me.txtBenutzer.AccessibleDescriptionTextBox = ""
        Me.txtBenutzer.AccessibleNameLabel = ""
        Me.txtBenutzer.AccessibleNameTextBox = ""
        Me.txtBenutzer.AllowedChars = ""
        Me.txtBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBenutzer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtBenutzer.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtBenutzer.IsLabelBold = False
        Me.txtBenutzer.IsLabelVisible = True
        Me.txtBenutzer.IsReadOnly = False
        Me.txtBenutzer.Label = "Benutzer"
        Me.txtBenutzer.LabelWidth = 80
        Me.txtBenutzer.Location = New System.Drawing.Point(13, 79)
        Me.txtBenutzer.Margin = New System.Windows.Forms.Padding(1)
        Me.txtBenutzer.MaxLength = 0
        Me.txtBenutzer.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.Size = New System.Drawing.Size(372, 21)
        Me.txtBenutzer.TabIndex = 3
        Me.txtBenutzer.Value = ""
        '
        'txtPasswort
        '
        Me.txtPasswort.AllowedChars = ""
        Me.txtPasswort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswort.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPasswort.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPasswort.IsLabelBold = False
        Me.txtPasswort.IsLabelVisible = True
        Me.txtPasswort.IsReadOnly = False
        Me.txtPasswort.Label = "Passwort"
        Me.txtPasswort.LabelWidth = 80
        Me.txtPasswort.Location = New System.Drawing.Point(13, 102)
        Me.txtPasswort.Margin = New System.Windows.Forms.Padding(1)
        Me.txtPasswort.MaxLength = 0
        Me.txtPasswort.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.Size = New System.Drawing.Size(372, 22)
        Me.txtPasswort.TabIndex = 4
        Me.txtPasswort.Value = ""
        '
        'cmdTestProxy
        '
        Me.cmdTestProxy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdTestProxy.Location = New System.Drawing.Point(210, 128)
        Me.cmdTestProxy.Name = "cmdTestProxy"
        Me.cmdTestProxy.Size = New System.Drawing.Size(175, 25)
        Me.cmdTestProxy.TabIndex = 5
        Me.cmdTestProxy.Text = "Einstellungen testen"
        '
        'ProxySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmdTestProxy)
        Me.Controls.Add(Me.ProxyPanel)
        Me.Name = "ProxySettings"
        Me.Size = New System.Drawing.Size(400, 168)
        Me.ProxyPanel.ResumeLayout(False)
        CType(Me.cboModus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdresse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBenutzer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPasswort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents cboModus As EingabeComboListBox
    Friend WithEvents txtAdresse As EingabeText
    Friend WithEvents txtPort As EingabeText
    Friend WithEvents txtBenutzer As EingabeText
    Friend WithEvents txtPasswort As EingabePassword
    Friend WithEvents ProxyPanel As DevExpress.XtraEditors.XtraUserControl
    Friend WithEvents cmdTestProxy As DevExpress.XtraEditors.SimpleButton

End Class
End Namespace
