Namespace Components.Forms.DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooterDev()
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.PanelLabel = New DevExpress.XtraEditors.PanelControl()
        Me.LabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl = New DevExpress.XtraEditors.PanelControl()
        Me.txtValueText = New NORNERIO.Standard.Controls.DevEx.EingabeText()
        Me.txtValueComboBox = New NORNERIO.Standard.Controls.DevEx.EingabeComboListBox()
        Me.txtValueMemo = New NORNERIO.Standard.Controls.DevEx.EingabeTextMemo()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemLabel = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.PanelLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelLabel.SuspendLayout()
        CType(Me.PanelControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl.SuspendLayout()
        CType(Me.txtValueText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValueComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValueMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.FormFooter.Location = New System.Drawing.Point(0, 127)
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
        Me.FormFooter.Size = New System.Drawing.Size(418, 38)
        Me.FormFooter.TabIndex = 0
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.PanelLabel)
        Me.LayoutControl.Controls.Add(Me.PanelControl)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Nullable(Of System.Drawing.Rectangle)(New System.Drawing.Rectangle(2441, 27, 650, 400))
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(418, 127)
        Me.LayoutControl.TabIndex = 5
        Me.LayoutControl.Text = "LayoutControl1"
        '
        'PanelLabel
        '
        Me.PanelLabel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelLabel.Controls.Add(Me.LabelControl)
        Me.PanelLabel.Location = New System.Drawing.Point(11, 33)
        Me.PanelLabel.Name = "PanelLabel"
        Me.PanelLabel.Size = New System.Drawing.Size(396, 57)
        Me.PanelLabel.TabIndex = 4
        '
        'LabelControl
        '
        Me.LabelControl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelControl.Location = New System.Drawing.Point(0, 0)
        Me.LabelControl.Name = "LabelControl"
        Me.LabelControl.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.LabelControl.Size = New System.Drawing.Size(396, 57)
        Me.LabelControl.TabIndex = 0
        Me.LabelControl.Text = "nothing to commit, working tree clean" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Everything up-to-date nothing" & _
    " to commit, working tree clean" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Everything up-" & _
    "to-date nothing to commit, working tree clean" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Eve" & _
    "rything up-to-date"
        '
        'PanelControl
        '
        Me.PanelControl.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl.Controls.Add(Me.txtValueText)
        Me.PanelControl.Controls.Add(Me.txtValueComboBox)
        Me.PanelControl.Controls.Add(Me.txtValueMemo)
        Me.PanelControl.Location = New System.Drawing.Point(11, 94)
        Me.PanelControl.Name = "PanelControl"
        Me.PanelControl.Size = New System.Drawing.Size(396, 22)
        Me.PanelControl.TabIndex = 2
        '
        'txtValueText
        '
        Me.txtValueText.AccessibleDescriptionLabel = ""
        Me.txtValueText.AccessibleDescriptionTextBox = ""
        Me.txtValueText.AccessibleNameLabel = ""
        Me.txtValueText.AccessibleNameTextBox = ""
        Me.txtValueText.AllowedChars = ""
        Me.txtValueText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValueText.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtValueText.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtValueText.IsLabelBold = False
        Me.txtValueText.IsLabelVisible = False
        Me.txtValueText.IsReadOnly = False
        Me.txtValueText.Label = "txtValueText"
        Me.txtValueText.LabelWidth = 150
        Me.txtValueText.Location = New System.Drawing.Point(0, 0)
        Me.txtValueText.MaxLength = 0
        Me.txtValueText.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtValueText.Name = "txtValueText"
        Me.txtValueText.Size = New System.Drawing.Size(396, 21)
        Me.txtValueText.TabIndex = 4
        Me.txtValueText.Value = ""
        '
        'txtValueComboBox
        '
        Me.txtValueComboBox.AccessibleDescriptionComboBox = ""
        Me.txtValueComboBox.AccessibleDescriptionLabel = ""
        Me.txtValueComboBox.AccessibleNameComboBox = ""
        Me.txtValueComboBox.AccessibleNameLabel = ""
        Me.txtValueComboBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtValueComboBox.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtValueComboBox.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtValueComboBox.IsLabelBold = False
        Me.txtValueComboBox.IsLabelVisible = False
        Me.txtValueComboBox.IsReadOnly = False
        Me.txtValueComboBox.Label = "txtValueText"
        Me.txtValueComboBox.LabelWidth = 150
        Me.txtValueComboBox.Location = New System.Drawing.Point(0, 0)
        Me.txtValueComboBox.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtValueComboBox.Name = "txtValueComboBox"
        Me.txtValueComboBox.Size = New System.Drawing.Size(379, 21)
        Me.txtValueComboBox.TabIndex = 5
        Me.txtValueComboBox.Value = CType("", Object)
        '
        'txtValueMemo
        '
        Me.txtValueMemo.AccessibleDescriptionLabel = ""
        Me.txtValueMemo.AccessibleDescriptionTextBox = ""
        Me.txtValueMemo.AccessibleNameLabel = ""
        Me.txtValueMemo.AccessibleNameTextBox = ""
        Me.txtValueMemo.AllowedChars = ""
        Me.txtValueMemo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtValueMemo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtValueMemo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtValueMemo.IsLabelBold = False
        Me.txtValueMemo.IsLabelVisible = False
        Me.txtValueMemo.IsReadOnly = False
        Me.txtValueMemo.Label = "txtValueText"
        Me.txtValueMemo.LabelWidth = 150
        Me.txtValueMemo.Location = New System.Drawing.Point(0, 0)
        Me.txtValueMemo.MaxLength = 0
        Me.txtValueMemo.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtValueMemo.Name = "txtValueMemo"
        Me.txtValueMemo.Size = New System.Drawing.Size(396, 22)
        Me.txtValueMemo.TabIndex = 6
        Me.txtValueMemo.Value = ""
        '
        'Header
        '
        Me.Header.CustomizationFormText = "Text"
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemControl, Me.LayoutControlItemLabel})
        Me.Header.Name = "Root"
        Me.Header.Size = New System.Drawing.Size(418, 127)
        Me.Header.Text = "Text"
        '
        'LayoutControlItemControl
        '
        Me.LayoutControlItemControl.Control = Me.PanelControl
        Me.LayoutControlItemControl.Location = New System.Drawing.Point(0, 61)
        Me.LayoutControlItemControl.Name = "LayoutControlItemControl"
        Me.LayoutControlItemControl.Size = New System.Drawing.Size(400, 26)
        Me.LayoutControlItemControl.TextVisible = False
        '
        'LayoutControlItemLabel
        '
        Me.LayoutControlItemLabel.Control = Me.PanelLabel
        Me.LayoutControlItemLabel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemLabel.Name = "LayoutControlItemLabel"
        Me.LayoutControlItemLabel.Size = New System.Drawing.Size(400, 61)
        Me.LayoutControlItemLabel.TextVisible = False
        '
        'frmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 165)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "InputForm"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.PanelLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelLabel.ResumeLayout(False)
        CType(Me.PanelControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl.ResumeLayout(False)
        CType(Me.txtValueText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValueComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValueMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FormFooter As Global.NORNERIO.Standard.Controls.DevEx.FormFooterDev
    Friend WithEvents LayoutControl As Global.DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As Global.DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents txtValueText As Global.NORNERIO.Standard.Controls.DevEx.EingabeText
    Friend WithEvents PanelControl As Global.DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtValueComboBox As Global.NORNERIO.Standard.Controls.DevEx.EingabeComboListBox
    Friend WithEvents LayoutControlItemControl As Global.DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LabelControl As Global.DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelLabel As Global.DevExpress.XtraEditors.PanelControl
    Friend WithEvents LayoutControlItemLabel As Global.DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtValueMemo As Global.NORNERIO.Standard.Controls.DevEx.EingabeTextMemo
End Class
End Namespace
