Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EingabeDev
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
        Me.lblLabel = New DevExpress.XtraEditors.LabelControl
        Me.txtEingabe = New DevExpress.XtraEditors.TextEdit
        Me.btnEingabe = New DevExpress.XtraEditors.SimpleButton
        Me.cboEingabe = New DevExpress.XtraEditors.LookUpEdit
        Me.KryptonPanel = New DevExpress.XtraEditors.PanelControl
        Me.lblEinheit = New DevExpress.XtraEditors.LabelControl
        Me.txtDatum = New DevExpress.XtraEditors.TextEdit
        CType(Me.txtEingabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEingabe.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel.SuspendLayout()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLabel
        '
        Me.lblLabel.Location = New System.Drawing.Point(0, 0)
        Me.lblLabel.Name = "lblLabel"
        Me.lblLabel.Size = New System.Drawing.Size(31, 13)
        Me.lblLabel.TabIndex = 0
        Me.lblLabel.Text = "Label1"
        '
        'txtEingabe
        '
        Me.txtEingabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEingabe.Location = New System.Drawing.Point(93, 0)
        Me.txtEingabe.Name = "txtEingabe"
        Me.txtEingabe.Size = New System.Drawing.Size(64, 20)
        Me.txtEingabe.TabIndex = 1
        '
        'btnEingabe
        '
        Me.btnEingabe.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEingabe.ImageOptions.Image = My.Resources.Resources._3Point
        Me.btnEingabe.Location = New System.Drawing.Point(457, 0)
        Me.btnEingabe.Margin = New System.Windows.Forms.Padding(0)
        Me.btnEingabe.Name = "btnEingabe"
        Me.btnEingabe.Size = New System.Drawing.Size(33, 21)
        Me.btnEingabe.TabIndex = 2
        Me.btnEingabe.Tag = ""
        '
        'cboEingabe
        '
        Me.cboEingabe.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboEingabe.Location = New System.Drawing.Point(187, 0)
        Me.cboEingabe.Name = "cboEingabe"
        Me.cboEingabe.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboEingabe.Size = New System.Drawing.Size(80, 20)
        Me.cboEingabe.TabIndex = 3
        '
        'KryptonPanel
        '
        Me.KryptonPanel.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.KryptonPanel.Controls.Add(Me.lblEinheit)
        Me.KryptonPanel.Controls.Add(Me.txtDatum)
        Me.KryptonPanel.Controls.Add(Me.lblLabel)
        Me.KryptonPanel.Controls.Add(Me.txtEingabe)
        Me.KryptonPanel.Controls.Add(Me.cboEingabe)
        Me.KryptonPanel.Controls.Add(Me.btnEingabe)
        Me.KryptonPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel.Name = "KryptonPanel"
        Me.KryptonPanel.Size = New System.Drawing.Size(490, 21)
        Me.KryptonPanel.TabIndex = 4
        '
        'lblEinheit
        '
        Me.lblEinheit.Location = New System.Drawing.Point(395, 0)
        Me.lblEinheit.Name = "lblEinheit"
        Me.lblEinheit.Size = New System.Drawing.Size(31, 13)
        Me.lblEinheit.TabIndex = 5
        Me.lblEinheit.Text = "Label1"
        '
        'txtDatum
        '
        Me.txtDatum.EditValue = "  .  ."
        Me.txtDatum.Location = New System.Drawing.Point(289, 0)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Properties.MaxLength = 10
        Me.txtDatum.Size = New System.Drawing.Size(100, 20)
        Me.txtDatum.TabIndex = 4
        '
        'EingabeDev
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.KryptonPanel)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "EingabeDev"
        Me.Size = New System.Drawing.Size(490, 21)
        CType(Me.txtEingabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEingabe.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonPanel.ResumeLayout(False)
        Me.KryptonPanel.PerformLayout()
        CType(Me.txtDatum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtEingabe As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnEingabe As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents cboEingabe As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents KryptonPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtDatum As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblEinheit As DevExpress.XtraEditors.LabelControl

End Class
End Namespace
