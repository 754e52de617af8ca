Namespace Components.Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowProperties
	Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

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
		Me.components = New System.ComponentModel.Container()
		Me.FormFooter = New NORNERIO.Standard.Controls.FormFooter()
		Me.KryptonHeaderGroup = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
		Me.PropertyGridEx = New NORNERIO.Standard.PropertyGridEx.PropertyGridEx()
		CType(Me.KryptonHeaderGroup, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonHeaderGroup.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonHeaderGroup.Panel.SuspendLayout()
		Me.KryptonHeaderGroup.SuspendLayout()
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
		Me.FormFooter.CancelButtonVisible = False
		Me.FormFooter.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.FormFooter.HelpButtonEnabled = True
		Me.FormFooter.HelpButtonText = "&Hilfe"
		Me.FormFooter.HelpButtonVisible = False
		Me.FormFooter.LabelText = ""
		Me.FormFooter.LabelVisible = False
		Me.FormFooter.LineColor = System.Drawing.SystemColors.ControlDarkDark
		Me.FormFooter.Location = New System.Drawing.Point(0, 449)
		Me.FormFooter.MaximumSize = New System.Drawing.Size(2000, 38)
		Me.FormFooter.MinimumSize = New System.Drawing.Size(300, 38)
		Me.FormFooter.Name = "FormFooter"
		Me.FormFooter.OKButtonEnabled = True
		Me.FormFooter.OKButtonText = "&Schließen"
		Me.FormFooter.OKButtonVisible = True
		Me.FormFooter.ProgressMaximum = 100
		Me.FormFooter.ProgressMinimum = 0
		Me.FormFooter.ProgressStep = 10
		Me.FormFooter.ProgressValue = 0
		Me.FormFooter.ProgressVisible = False
		Me.FormFooter.Size = New System.Drawing.Size(846, 38)
		Me.FormFooter.TabIndex = 4
		'
		'KryptonHeaderGroup
		'
		Me.KryptonHeaderGroup.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonHeaderGroup.Location = New System.Drawing.Point(0, 0)
		Me.KryptonHeaderGroup.Name = "KryptonHeaderGroup"
		'
		'KryptonHeaderGroup.Panel
		'
		Me.KryptonHeaderGroup.Panel.Controls.Add(Me.PropertyGridEx)
		Me.KryptonHeaderGroup.Size = New System.Drawing.Size(846, 449)
		Me.KryptonHeaderGroup.TabIndex = 5
		Me.KryptonHeaderGroup.ValuesPrimary.Image = Nothing
		'
		'PropertyGridEx
		'
		Me.PropertyGridEx.CategoryForeColor = System.Drawing.SystemColors.InactiveCaptionText
		Me.PropertyGridEx.DocCommentDescription.AutoEllipsis = True
		Me.PropertyGridEx.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
		Me.PropertyGridEx.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
		Me.PropertyGridEx.DocCommentDescription.Name = ""
		Me.PropertyGridEx.DocCommentDescription.Size = New System.Drawing.Size(0, 52)
		Me.PropertyGridEx.DocCommentDescription.TabIndex = 1
		Me.PropertyGridEx.DocCommentImage = Nothing
		'
		'
		'
		Me.PropertyGridEx.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.PropertyGridEx.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.PropertyGridEx.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
		Me.PropertyGridEx.DocCommentTitle.Name = ""
		Me.PropertyGridEx.DocCommentTitle.Size = New System.Drawing.Size(0, 0)
		Me.PropertyGridEx.DocCommentTitle.TabIndex = 0
		Me.PropertyGridEx.DocCommentTitle.UseMnemonic = False
		Me.PropertyGridEx.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PropertyGridEx.HelpVisible = False
		Me.PropertyGridEx.LineColor = System.Drawing.SystemColors.ControlLight
		Me.PropertyGridEx.Location = New System.Drawing.Point(0, 0)
		Me.PropertyGridEx.Name = "PropertyGridEx"
		Me.PropertyGridEx.Size = New System.Drawing.Size(844, 396)
		Me.PropertyGridEx.TabIndex = 4
		Me.PropertyGridEx.TabStop = False
		Me.PropertyGridEx.ToolbarVisible = False
		'
		'PropertyGridEx.ToolStrip
		'
		Me.PropertyGridEx.ToolStrip.AccessibleName = "ToolBar"
		Me.PropertyGridEx.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
		Me.PropertyGridEx.ToolStrip.AllowMerge = False
		Me.PropertyGridEx.ToolStrip.AutoSize = False
		Me.PropertyGridEx.ToolStrip.CanOverflow = False
		Me.PropertyGridEx.ToolStrip.Dock = System.Windows.Forms.DockStyle.None
		Me.PropertyGridEx.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
		Me.PropertyGridEx.ToolStrip.Location = New System.Drawing.Point(0, 1)
		Me.PropertyGridEx.ToolStrip.Name = ""
		Me.PropertyGridEx.ToolStrip.Padding = New System.Windows.Forms.Padding(2, 0, 1, 0)
		Me.PropertyGridEx.ToolStrip.Size = New System.Drawing.Size(270, 25)
		Me.PropertyGridEx.ToolStrip.TabIndex = 1
		Me.PropertyGridEx.ToolStrip.TabStop = True
		Me.PropertyGridEx.ToolStrip.Text = "PropertyGridToolBar"
		Me.PropertyGridEx.ToolStrip.Visible = False
		'
		'frmShowProperties
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(846, 487)
		Me.Controls.Add(Me.KryptonHeaderGroup)
		Me.Controls.Add(Me.FormFooter)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmShowProperties"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "frmShowTable"
		CType(Me.KryptonHeaderGroup.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonHeaderGroup.Panel.ResumeLayout(False)
		CType(Me.KryptonHeaderGroup, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonHeaderGroup.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents FormFooter As NORNERIO.Standard.Controls.FormFooter
	Friend WithEvents KryptonHeaderGroup As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Public WithEvents PropertyGridEx As NORNERIO.Standard.PropertyGridEx.PropertyGridEx
End Class
End Namespace
