Namespace DevEx
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPromptInput
    Inherits DevExpress.XtraEditors.XtraForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Me.lblCaption = New DevExpress.XtraEditors.LabelControl()
        Me.memoValue = New DevExpress.XtraEditors.MemoEdit()
        Me.pnlFooter = New DevExpress.XtraEditors.PanelControl()
        Me.lblInfoLine1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblInfoLine2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblInfoLine3 = New DevExpress.XtraEditors.LabelControl()
        Me.cmdCopyToClipboard = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.memoValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFooter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCaption
        '
        Me.lblCaption.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCaption.Appearance.Options.UseFont = True
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCaption.Location = New System.Drawing.Point(0, 0)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Padding = New System.Windows.Forms.Padding(5, 5, 0, 3)
        Me.lblCaption.Size = New System.Drawing.Size(84, 21)
        Me.lblCaption.TabIndex = 0
        Me.lblCaption.Text = "Beschreibung:"
        '
        'memoValue
        '
        Me.memoValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.memoValue.Location = New System.Drawing.Point(0, 21)
        Me.memoValue.Name = "memoValue"
        Me.memoValue.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.memoValue.Size = New System.Drawing.Size(650, 281)
        Me.memoValue.TabIndex = 1
        '
        'pnlFooter
        '
        Me.pnlFooter.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlFooter.Controls.Add(Me.cmdCopyToClipboard)
        Me.pnlFooter.Controls.Add(Me.lblInfoLine1)
        Me.pnlFooter.Controls.Add(Me.lblInfoLine2)
        Me.pnlFooter.Controls.Add(Me.lblInfoLine3)
        Me.pnlFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFooter.Location = New System.Drawing.Point(0, 302)
        Me.pnlFooter.Name = "pnlFooter"
        Me.pnlFooter.Size = New System.Drawing.Size(650, 78)
        Me.pnlFooter.TabIndex = 2
        '
        'lblInfoLine1
        '
        Me.lblInfoLine1.Appearance.Options.UseFont = True
        Me.lblInfoLine1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblInfoLine1.Location = New System.Drawing.Point(8, 8)
        Me.lblInfoLine1.Name = "lblInfoLine1"
        Me.lblInfoLine1.Size = New System.Drawing.Size(412, 15)
        Me.lblInfoLine1.TabIndex = 0
        '
        'lblInfoLine2
        '
        Me.lblInfoLine2.Appearance.Options.UseFont = True
        Me.lblInfoLine2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblInfoLine2.Location = New System.Drawing.Point(8, 26)
        Me.lblInfoLine2.Name = "lblInfoLine2"
        Me.lblInfoLine2.Size = New System.Drawing.Size(412, 15)
        Me.lblInfoLine2.TabIndex = 1
        '
        'lblInfoLine3
        '
        Me.lblInfoLine3.Appearance.Options.UseFont = True
        Me.lblInfoLine3.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblInfoLine3.Location = New System.Drawing.Point(8, 44)
        Me.lblInfoLine3.Name = "lblInfoLine3"
        Me.lblInfoLine3.Size = New System.Drawing.Size(412, 0)
        Me.lblInfoLine3.TabIndex = 2
        '
        'cmdCopyToClipboard
        '
        Me.cmdCopyToClipboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopyToClipboard.AutoSize = True
        Me.cmdCopyToClipboard.Location = New System.Drawing.Point(420, 48)
        Me.cmdCopyToClipboard.MinimumSize = New System.Drawing.Size(222, 0)
        Me.cmdCopyToClipboard.Name = "cmdCopyToClipboard"
        Me.cmdCopyToClipboard.Size = New System.Drawing.Size(222, 22)
        Me.cmdCopyToClipboard.TabIndex = 4
        Me.cmdCopyToClipboard.Text = "Prompt in Zwischenablage kopieren"
        '
        'frmPromptInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 380)
        Me.Controls.Add(Me.memoValue)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.pnlFooter)
        Me.IconOptions.ShowIcon = False
        Me.MinimumSize = New System.Drawing.Size(650, 400)
        Me.Name = "frmPromptInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prompt-Eingabe"
        CType(Me.memoValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFooter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFooter.ResumeLayout(False)
        Me.pnlFooter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblCaption As DevExpress.XtraEditors.LabelControl
    Friend WithEvents memoValue As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents pnlFooter As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblInfoLine1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInfoLine2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInfoLine3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmdCopyToClipboard As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
