Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput
    Inherits frmBase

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
        Me.LayoutControl = New DevExpress.XtraLayout.LayoutControl()
        Me.LabelControl = New DevExpress.XtraEditors.LabelControl()
        Me.txtValueText = New NORNERIO.Standard.Controls.EingabeText()
        Me.txtValueComboBox = New NORNERIO.Standard.Controls.EingabeComboListBox()
        Me.txtValueMemo = New NORNERIO.Standard.Controls.EingabeTextMemo()
        Me.Header = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemLabel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemControl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemComboBox = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemMemo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FormFooter = New NORNERIO.Standard.Controls.DevEx.FormFooter()
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl.SuspendLayout()
        CType(Me.txtValueText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValueComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValueMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControl
        '
        Me.LayoutControl.Controls.Add(Me.LabelControl)
        Me.LayoutControl.Controls.Add(Me.txtValueText)
        Me.LayoutControl.Controls.Add(Me.txtValueComboBox)
        Me.LayoutControl.Controls.Add(Me.txtValueMemo)
        Me.LayoutControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl.Name = "LayoutControl"
        Me.LayoutControl.Root = Me.Header
        Me.LayoutControl.Size = New System.Drawing.Size(418, 112)
        Me.LayoutControl.TabIndex = 0
        '
        'LabelControl
        '
        Me.LabelControl.AccessibleDescription = "Erläuterung zur erwarteten Eingabe."
        Me.LabelControl.AccessibleName = "Erläuterung"
        Me.LabelControl.AccessibleRole = System.Windows.Forms.AccessibleRole.StaticText
        Me.LabelControl.Location = New System.Drawing.Point(11, 33)
        Me.LabelControl.Name = "LabelControl"
        Me.LabelControl.Size = New System.Drawing.Size(396, 13)
        Me.LabelControl.StyleController = Me.LayoutControl
        Me.LabelControl.TabIndex = 0
        '
        'txtValueText
        '
        Me.txtValueText.AccessibleDescription = "Eingabefeld für den erfragten Wert."
        Me.txtValueText.AccessibleDescriptionTextBox = Nothing
        Me.txtValueText.AccessibleName = "Eingabe"
        Me.txtValueText.AccessibleNameTextBox = Nothing
        Me.txtValueText.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtValueText.AllowedChars = ""
        Me.txtValueText.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtValueText.IsReadOnly = False
        Me.txtValueText.Location = New System.Drawing.Point(11, 50)
        Me.txtValueText.MaxLength = 32767
        Me.txtValueText.Name = "txtValueText"
        Me.txtValueText.Size = New System.Drawing.Size(396, 20)
        Me.txtValueText.TabIndex = 1
        Me.txtValueText.Value = ""
        '
        'txtValueComboBox
        '
        Me.txtValueComboBox.AccessibleDescription = "Auswahlliste für den erfragten Wert."
        Me.txtValueComboBox.AccessibleDescriptionComboBox = Nothing
        Me.txtValueComboBox.AccessibleName = "Auswahl"
        Me.txtValueComboBox.AccessibleNameComboBox = Nothing
        Me.txtValueComboBox.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtValueComboBox.IsReadOnly = False
        Me.txtValueComboBox.Location = New System.Drawing.Point(11, 75)
        Me.txtValueComboBox.Name = "txtValueComboBox"
        Me.txtValueComboBox.Size = New System.Drawing.Size(396, 20)
        Me.txtValueComboBox.TabIndex = 2
        Me.txtValueComboBox.Value = ""
        '
        'txtValueMemo
        '
        Me.txtValueMemo.AccessibleDescription = "Mehrzeiliges Eingabefeld für den erfragten Wert."
        Me.txtValueMemo.AccessibleDescriptionTextBox = Nothing
        Me.txtValueMemo.AccessibleName = "Eingabe"
        Me.txtValueMemo.AccessibleNameTextBox = Nothing
        Me.txtValueMemo.AllowedChars = ""
        Me.txtValueMemo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtValueMemo.IsReadOnly = False
        Me.txtValueMemo.Location = New System.Drawing.Point(11, 100)
        Me.txtValueMemo.MaxLength = 32767
        Me.txtValueMemo.Name = "txtValueMemo"
        Me.txtValueMemo.Size = New System.Drawing.Size(396, 1)
        Me.txtValueMemo.TabIndex = 3
        Me.txtValueMemo.Value = ""
        '
        'Header
        '
        Me.Header.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.Header.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.Header.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemLabel, Me.LayoutControlItemControl, Me.LayoutControlItemComboBox, Me.LayoutControlItemMemo})
        Me.Header.Name = "Header"
        Me.Header.Size = New System.Drawing.Size(418, 112)
        Me.Header.Text = "Text"
        '
        'LayoutControlItemLabel
        '
        Me.LayoutControlItemLabel.Control = Me.LabelControl
        Me.LayoutControlItemLabel.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemLabel.Name = "LayoutControlItemLabel"
        Me.LayoutControlItemLabel.Size = New System.Drawing.Size(400, 17)
        Me.LayoutControlItemLabel.TextVisible = False
        '
        'LayoutControlItemControl
        '
        Me.LayoutControlItemControl.Control = Me.txtValueText
        Me.LayoutControlItemControl.Location = New System.Drawing.Point(0, 17)
        Me.LayoutControlItemControl.MaxSize = New System.Drawing.Size(0, 25)
        Me.LayoutControlItemControl.MinSize = New System.Drawing.Size(1, 25)
        Me.LayoutControlItemControl.Name = "LayoutControlItemControl"
        Me.LayoutControlItemControl.Size = New System.Drawing.Size(400, 25)
        Me.LayoutControlItemControl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemControl.TextVisible = False
        '
        'LayoutControlItemComboBox
        '
        Me.LayoutControlItemComboBox.Control = Me.txtValueComboBox
        Me.LayoutControlItemComboBox.Location = New System.Drawing.Point(0, 42)
        Me.LayoutControlItemComboBox.MaxSize = New System.Drawing.Size(0, 25)
        Me.LayoutControlItemComboBox.MinSize = New System.Drawing.Size(1, 25)
        Me.LayoutControlItemComboBox.Name = "LayoutControlItemComboBox"
        Me.LayoutControlItemComboBox.Size = New System.Drawing.Size(400, 25)
        Me.LayoutControlItemComboBox.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemComboBox.TextVisible = False
        '
        'LayoutControlItemMemo
        '
        Me.LayoutControlItemMemo.Control = Me.txtValueMemo
        Me.LayoutControlItemMemo.Location = New System.Drawing.Point(0, 67)
        Me.LayoutControlItemMemo.Name = "LayoutControlItemMemo"
        Me.LayoutControlItemMemo.Size = New System.Drawing.Size(400, 5)
        Me.LayoutControlItemMemo.TextVisible = False
        '
        'FormFooter
        '
        Me.FormFooter.AccessibleDescription = "Fußleiste des Dialogs mit den Schaltflächen zum Bestätigen, Abbrechen und Überne" & _
    "hmen."
        Me.FormFooter.AccessibleName = "Fußleiste"
        Me.FormFooter.ApplyButtonEnabled = True
        Me.FormFooter.ApplyButtonText = "&Übernehmen"
        Me.FormFooter.ApplyButtonVisible = False
        Me.FormFooter.AutoMinimumSize = False
        Me.FormFooter.CancelButtonEnabled = True
        Me.FormFooter.CancelButtonText = "&Abbrechen"
        Me.FormFooter.CancelButtonVisible = True
        Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FormFooter.HelpButtonEnabled = True
        Me.FormFooter.HelpButtonText = "&Hilfe"
        Me.FormFooter.HelpButtonVisible = False
        Me.FormFooter.LabelText = ""
        Me.FormFooter.LabelVisible = False
        Me.FormFooter.Location = New System.Drawing.Point(0, 112)
        Me.FormFooter.MaximumSize = New System.Drawing.Size(0, 44)
        Me.FormFooter.MinimumSize = New System.Drawing.Size(411, 44)
        Me.FormFooter.Name = "FormFooter"
        Me.FormFooter.OKButtonEnabled = True
        Me.FormFooter.OKButtonText = "&OK"
        Me.FormFooter.OKButtonVisible = True
        Me.FormFooter.ProgressMaximum = 100
        Me.FormFooter.ProgressMinimum = 0
        Me.FormFooter.ProgressStep = 10
        Me.FormFooter.ProgressValue = 0
        Me.FormFooter.ProgressVisible = False
        Me.FormFooter.Size = New System.Drawing.Size(418, 44)
        Me.FormFooter.TabIndex = 1
        '
        'frmInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 156)
        Me.Controls.Add(Me.LayoutControl)
        Me.Controls.Add(Me.FormFooter)
        Me.KeyPreview = True
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(413, 188)
        Me.Name = "frmInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Eingabe"
        CType(Me.LayoutControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl.ResumeLayout(False)
        CType(Me.txtValueText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValueComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValueMemo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Header, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemMemo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents FormFooter As FormFooter
    Friend WithEvents LayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents Header As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LabelControl As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtValueText As EingabeText
    Friend WithEvents txtValueComboBox As EingabeComboListBox
    Friend WithEvents txtValueMemo As EingabeTextMemo
    Friend WithEvents LayoutControlItemLabel As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemControl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemComboBox As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemMemo As DevExpress.XtraLayout.LayoutControlItem

End Class
End Namespace
