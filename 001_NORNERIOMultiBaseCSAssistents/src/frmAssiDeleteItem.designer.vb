<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiDeleteItem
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
		Me.components = New System.ComponentModel.Container
		Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl
		CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.WizardControl.SuspendLayout()
		Me.PictureBox = New System.Windows.Forms.PictureBox
		CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
		CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GradientPanel.SuspendLayout()
		Me.lblTitle = New System.Windows.Forms.Label
		Me.lblDescription = New System.Windows.Forms.Label
		Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer
		Me.WizardContainer.SuspendLayout()
		Me.Page_Main = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
		CType(Me.Page_Main, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Page_Main.SuspendLayout()
		Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel
		CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonPanel1.SuspendLayout()
		Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView
		CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
		CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.Panel.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.optForceDelete = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
		Me.optReplaceItem = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton
		Me.txtReplace = New NORNERIO.Standard.Controls.Eingabe
		Me.SuspendLayout()
		'
		'WizardControl
		'
		Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.BackButton.Enabled = False
		Me.WizardControl.BackButton.Location = New System.Drawing.Point(324, 322)
		Me.WizardControl.BackButton.Name = "backButton"
		Me.WizardControl.BackButton.Text = "<< Back"
		Me.WizardControl.BackButton.Visible = False
		Me.WizardControl.Banner = Me.PictureBox
		Me.WizardControl.BannerPanel = Me.GradientPanel
		Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.WizardControl.CancelButton.Location = New System.Drawing.Point(324, 470)
		Me.WizardControl.CancelButton.Name = "cancelButton"
		Me.WizardControl.CancelButton.Text = "Abbrechen"
		Me.WizardControl.Controls.Add(Me.WizardContainer)
		Me.WizardControl.Controls.Add(Me.GradientPanel)
		Me.WizardControl.Description = Me.lblDescription
		Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
		Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 470)
		Me.WizardControl.FinishButton.Name = "finishButton"
		Me.WizardControl.FinishButton.Text = "Fertigstellen"
		Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
		Me.WizardControl.HelpButton.Enabled = False
		Me.WizardControl.HelpButton.Location = New System.Drawing.Point(494, 359)
		Me.WizardControl.HelpButton.Name = "helpButton"
		Me.WizardControl.HelpButton.Text = "Help"
		Me.WizardControl.HelpButton.Visible = False
		Me.WizardControl.Location = New System.Drawing.Point(0, 0)
		Me.WizardControl.Name = "WizardControl"
		Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.WizardControl.NextButton.Location = New System.Drawing.Point(324, 304)
		Me.WizardControl.NextButton.Name = "nextButton"
		Me.WizardControl.NextButton.Text = "Next >>"
		Me.WizardControl.NextButton.Visible = False
		Me.WizardControl.SelectedWizardPage = Me.Page_Main
		Me.WizardControl.Size = New System.Drawing.Size(484, 498)
		Me.WizardControl.TabIndex = 0
		Me.WizardControl.Title = Me.lblTitle
		Me.WizardControl.WizardPageContainer = Me.WizardContainer
		Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Main}
		'
		'PictureBox
		'
		Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PictureBox.Location = New System.Drawing.Point(413, 4)
		Me.PictureBox.Name = "PictureBox"
		Me.PictureBox.Size = New System.Drawing.Size(61, 61)
		Me.PictureBox.TabIndex = 0
		Me.PictureBox.TabStop = False
		Me.PictureBox.Visible = False
		'
		'GradientPanel
		'
		Me.GradientPanel.BackColor = System.Drawing.SystemColors.Window
		Me.GradientPanel.Border3DStyle = System.Windows.Forms.Border3DStyle.RaisedInner
		Me.GradientPanel.BorderSides = CType(System.Windows.Forms.Border3DSide.Bottom, System.Windows.Forms.Border3DSide)
		Me.GradientPanel.Controls.Add(Me.lblTitle)
		Me.GradientPanel.Controls.Add(Me.lblDescription)
		Me.GradientPanel.Controls.Add(Me.PictureBox)
		Me.GradientPanel.Location = New System.Drawing.Point(0, 0)
		Me.GradientPanel.Name = "GradientPanel"
		Me.GradientPanel.Size = New System.Drawing.Size(484, 70)
		Me.GradientPanel.TabIndex = 12
		'
		'lblTitle
		'
		Me.lblTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblTitle.AutoSize = True
		Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
		Me.lblTitle.Location = New System.Drawing.Point(10, 10)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.Size = New System.Drawing.Size(208, 13)
		Me.lblTitle.TabIndex = 1
		Me.lblTitle.Text = "This is the title of the Wizard Page."
		'
		'lblDescription
		'
		Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
		Me.lblDescription.Location = New System.Drawing.Point(20, 30)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(206, 13)
		Me.lblDescription.TabIndex = 2
		Me.lblDescription.Text = "This is the description of the Wizard Page."
		'
		'WizardContainer
		'
		Me.WizardContainer.Controls.Add(Me.Page_Main)
		Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
		Me.WizardContainer.Name = "WizardContainer"
		Me.WizardContainer.Size = New System.Drawing.Size(484, 387)
		Me.WizardContainer.TabIndex = 1
		'
		'Page_Main
		'
		Me.Page_Main.BackEnabled = False
		Me.Page_Main.BackVisible = False
		Me.Page_Main.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Page_Main.CancelOverFinish = False
		Me.Page_Main.Controls.Add(Me.KryptonPanel1)
		Me.Page_Main.HelpEnabled = False
		Me.Page_Main.HelpVisible = False
		Me.Page_Main.Location = New System.Drawing.Point(0, 0)
		Me.Page_Main.Name = "Page_Main"
		Me.Page_Main.NextVisible = False
		Me.Page_Main.Size = New System.Drawing.Size(484, 387)
		Me.Page_Main.TabIndex = 0
		'
		'KryptonPanel1
		'
		Me.KryptonPanel1.Controls.Add(Me.DataGridView)
		Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
		Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
		Me.KryptonPanel1.Name = "KryptonPanel1"
		Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundLowProfile
		Me.KryptonPanel1.Size = New System.Drawing.Size(484, 387)
		Me.KryptonPanel1.TabIndex = 5
		'
		'DataGridView
		'
		Me.DataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
					Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
		Me.DataGridView.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
		Me.DataGridView.HideOuterBorders = True
		Me.DataGridView.Location = New System.Drawing.Point(0, 6)
		Me.DataGridView.Name = "DataGridView"
		Me.DataGridView.Size = New System.Drawing.Size(484, 253)
		Me.DataGridView.TabIndex = 4
		'
		'GroupBox1
		'
		Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
		Me.GroupBox1.HeaderVisibleSecondary = False
		Me.GroupBox1.Location = New System.Drawing.Point(12, 265)
		Me.GroupBox1.Name = "GroupBox1"
		'
		'GroupBox1.Panel
		'
		Me.GroupBox1.Panel.Controls.Add(Me.optForceDelete)
		Me.GroupBox1.Panel.Controls.Add(Me.optReplaceItem)
		Me.GroupBox1.Panel.Controls.Add(Me.txtReplace)
		Me.GroupBox1.Size = New System.Drawing.Size(460, 114)
		Me.GroupBox1.TabIndex = 3
		Me.GroupBox1.ValuesPrimary.Heading = "Bitte treffen Sie eine Auswahl"
		Me.GroupBox1.ValuesPrimary.Image = Nothing
		'
		'optForceDelete
		'
		Me.optForceDelete.Location = New System.Drawing.Point(12, 61)
		Me.optForceDelete.Name = "optForceDelete"
		Me.optForceDelete.Size = New System.Drawing.Size(165, 20)
		Me.optForceDelete.TabIndex = 4
		Me.optForceDelete.Values.Text = "Element trotzdem löschen"
		'
		'optReplaceItem
		'
		Me.optReplaceItem.Checked = True
		Me.optReplaceItem.Location = New System.Drawing.Point(12, 12)
		Me.optReplaceItem.Name = "optReplaceItem"
		Me.optReplaceItem.Size = New System.Drawing.Size(116, 20)
		Me.optReplaceItem.TabIndex = 3
		Me.optReplaceItem.Values.Text = "Element ersetzen"
		'
		'txtReplace
		'
		Me.txtReplace.AccessibleName = "Neues Element:"
		Me.txtReplace.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
		Me.txtReplace.AllowedChars = ""
		Me.txtReplace.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
		Me.txtReplace.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
		Me.txtReplace.BackGroundColor = System.Drawing.Color.Empty
		Me.txtReplace.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
		Me.txtReplace.ButtonImageUser = Nothing
		Me.txtReplace.ButtonTabStop = False
		Me.txtReplace.ButtonToolTip = "Neuen Ort auswählen..."
		Me.txtReplace.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
		Me.txtReplace.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
		Me.txtReplace.ContextMenuInt = Nothing
		Me.txtReplace.DisplayMember = ""
		Me.txtReplace.DisplayText = ""
		Me.txtReplace.DropDownWidth = 80
		Me.txtReplace.EingabeToolTip = ""
		Me.txtReplace.Einheit = "Label1"
		Me.txtReplace.EinheitWidth = 30
		Me.txtReplace.FileDialog_FileFilter = "Alle Dateien|*.*"
		Me.txtReplace.FileDialog_FilterIndex = 1
		Me.txtReplace.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
		Me.txtReplace.FileDialog_ShowNewFolderButton = True
		Me.txtReplace.ForeColor = System.Drawing.Color.Coral
		Me.txtReplace.IsButtonEnabled = True
		Me.txtReplace.IsButtonVisible = True
		Me.txtReplace.IsCheckForDistinctValues = True
		Me.txtReplace.IsCheckForListItems = False
		Me.txtReplace.IsDisableEvents = False
		Me.txtReplace.IsEinheitVisible = False
		Me.txtReplace.IsLabelBold = False
		Me.txtReplace.IsLabelVisible = True
		Me.txtReplace.IsMultiLine = False
		Me.txtReplace.IsReadOnly = True
		Me.txtReplace.IsShowActiveBackColor = False
		Me.txtReplace.IsShowReadOnlyBackColor = True
		Me.txtReplace.IsSorted = True
		Me.txtReplace.IsUseAdjustWidthComboBox = True
		Me.txtReplace.Label = "Neues Element:"
		Me.txtReplace.LabelWidth = 130
		Me.txtReplace.Location = New System.Drawing.Point(22, 36)
		Me.txtReplace.Margin = New System.Windows.Forms.Padding(1)
		Me.txtReplace.MaxLength = 32767
		Me.txtReplace.MinimumSize = New System.Drawing.Size(0, 21)
		Me.txtReplace.Name = "txtReplace"
		Me.txtReplace.OLEDBConnection = Nothing
		Me.txtReplace.Scrollbars = System.Windows.Forms.ScrollBars.None
		Me.txtReplace.SelectOnFocus = True
		Me.txtReplace.SelectSQL = ""
		Me.txtReplace.Size = New System.Drawing.Size(424, 21)
		Me.txtReplace.TabIndex = 2
		Me.txtReplace.TagExt = Nothing
		Me.txtReplace.TextActiveBackColor = System.Drawing.Color.White
		Me.txtReplace.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.txtReplace.TextBackColor = System.Drawing.Color.White
		Me.txtReplace.TextBorderColor = Nothing
		Me.txtReplace.TextColor = System.Drawing.Color.Black
		Me.txtReplace.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
		Me.txtReplace.TextReadOnlyColor = System.Drawing.Color.Black
		Me.txtReplace.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
		Me.txtReplace.Value = ""
		Me.txtReplace.ValueMember = ""
		'
		'frmAssiDeleteItem
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(484, 498)
		Me.Controls.Add(Me.WizardControl)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAssiDeleteItem"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Element löschen"
		CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).EndInit()
		Me.WizardControl.ResumeLayout(False)
		CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GradientPanel.ResumeLayout(False)
		Me.GradientPanel.PerformLayout()
		Me.WizardContainer.ResumeLayout(False)
		CType(Me.Page_Main, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Page_Main.ResumeLayout(False)
		CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonPanel1.ResumeLayout(False)
		CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.Panel.ResumeLayout(False)
		Me.GroupBox1.Panel.PerformLayout()
		CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents WizardControl As Syncfusion.Windows.Forms.Tools.WizardControl
	Friend WithEvents PictureBox As System.Windows.Forms.PictureBox
	Friend WithEvents GradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
	Friend WithEvents lblTitle As System.Windows.Forms.Label
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Friend WithEvents WizardContainer As Syncfusion.Windows.Forms.Tools.WizardContainer
	Friend WithEvents Page_Main As Syncfusion.Windows.Forms.Tools.WizardControlPage
	Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
	Friend WithEvents txtReplace As NORNERIO.Standard.Controls.Eingabe
	Private WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
	Private WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
	Friend WithEvents optForceDelete As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
	Friend WithEvents optReplaceItem As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
End Class
