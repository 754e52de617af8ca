Namespace Components.Forms.DevEx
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

    'Für Windows Form-Designer erforderlich.
    Private components As System.ComponentModel.IContainer

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooterDev()
        Me.txtPassword = New NORNERIO.Standard.Controls.DevEx.EingabePassword()
        Me.txtUserName = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCaption = New DevExpress.XtraEditors.LabelControl()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FormFooter
        '
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.BackColor = System.Drawing.SystemColors.Control
        Me.FormFooter.BackgroundColor = System.Drawing.SystemColors.Control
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 109)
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
        Me.FormFooter.Size = New System.Drawing.Size(432, 38)
        Me.FormFooter.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.AccessibleName = "Kennwort"
        Me.txtPassword.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtPassword.AllowedChars = ""
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Appearance.ForeColor = System.Drawing.Color.Coral
        Me.txtPassword.Appearance.Options.UseForeColor = True
        Me.txtPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtPassword.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPassword.IsLabelBold = False
        Me.txtPassword.IsLabelVisible = False
        Me.txtPassword.IsReadOnly = False
        Me.txtPassword.Label = "Kennwort"
        Me.txtPassword.LabelWidth = 100
        Me.txtPassword.Location = New System.Drawing.Point(92, 76)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(329, 22)
        Me.txtPassword.TabIndex = 1
        Me.txtPassword.Value = ""
        '
        'txtUserName
        '
        Me.txtUserName.AccessibleDescriptionLabel = Nothing
        Me.txtUserName.AccessibleDescriptionTextBox = Nothing
        Me.txtUserName.AccessibleName = "Benutzername"
        Me.txtUserName.AccessibleNameLabel = Nothing
        Me.txtUserName.AccessibleNameTextBox = Nothing
        Me.txtUserName.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtUserName.AllowedChars = ""
        Me.txtUserName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserName.Appearance.ForeColor = System.Drawing.Color.Coral
        Me.txtUserName.Appearance.Options.UseForeColor = True
        Me.txtUserName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtUserName.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtUserName.IsLabelBold = False
        Me.txtUserName.IsLabelVisible = False
        Me.txtUserName.IsReadOnly = False
        Me.txtUserName.Label = "Benutzername"
        Me.txtUserName.LabelWidth = 100
        Me.txtUserName.Location = New System.Drawing.Point(92, 50)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(329, 21)
        Me.txtUserName.TabIndex = 0
        Me.txtUserName.Value = ""
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.lblCaption)
        Me.LayoutControl.Controls.Add(Me.txtUserName)
        Me.LayoutControl.Controls.Add(Me.txtPassword)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(2441, 27, 650, 400)
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(432, 109)
        Me.LayoutControl.TabIndex = 6
        Me.LayoutControl.Text = "LayoutControl1"
        '
        'Header
        '
        Me.Header.CustomizationFormText = "Text"
        Me.Header.GroupStyle = CType(3, DevExpress.Utils.GroupStyle)
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2, Me.LayoutControlItem1, Me.LayoutControlItem3})
        Me.Header.Name = "Root"
        Me.Header.Size = New System.Drawing.Size(432, 109)
        Me.Header.Text = "Text"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.txtPassword
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 43)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(414, 26)
        Me.LayoutControlItem2.Text = "Kennwort"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(69, 13)
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(11, 33)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(357, 13)
        Me.lblCaption.StyleController = Me.LayoutControl
        Me.lblCaption.TabIndex = 4
        Me.lblCaption.Text = "Bitte geben Sie Ihre Zugangsdaten für das MultiBaseCS Benutzerkonto an."
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.lblCaption
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(414, 17)
        Me.LayoutControlItem1.Text = "Bitte geben Sie Ihre Zugangsdaten für das MultiBaseCS Benutzerkonto an."
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.txtUserName
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 17)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(414, 26)
        Me.LayoutControlItem3.Text = "Benutzername"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(69, 13)
        '
        'frmLogin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 147)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Benutzerkonto"
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        Me.LayoutControl.PerformLayout()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As NORNERIO.Standard.Controls.DevEx.FormFooterDev
    Friend WithEvents txtUserName As NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents txtPassword As NORNERIO.Standard.Controls.DevEx.EingabePassword
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
