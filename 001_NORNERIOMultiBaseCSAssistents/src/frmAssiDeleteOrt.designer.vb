<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiDeleteOrt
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
        Me.WizardControl = New Syncfusion.Windows.Forms.Tools.WizardControl()
        Me.PictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.WizardContainer = New Syncfusion.Windows.Forms.Tools.WizardContainer()
        Me.Page_Main = New Syncfusion.Windows.Forms.Tools.WizardControlPage(Me.components)
        Me.KryptonPanel1 = New ComponentFactory.Krypton.Toolkit.KryptonPanel()
        Me.DataGridView = New ComponentFactory.Krypton.Toolkit.KryptonDataGridView()
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtReplaceOrt = New NORNERIO.Standard.Controls.Eingabe()
        Me.optForceDelete = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        Me.optReplaceOrt = New ComponentFactory.Krypton.Toolkit.KryptonRadioButton()
        CType(Me.WizardControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WizardControl.GridBagLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl.SuspendLayout()
        CType(Me.PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel.SuspendLayout()
        Me.WizardContainer.SuspendLayout()
        CType(Me.Page_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page_Main.SuspendLayout()
        CType(Me.KryptonPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonPanel1.SuspendLayout()
        CType(Me.DataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(324, 304)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.BackButton.Visible = False
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(324, 476)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Abbrechen"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Enabled = False
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(404, 476)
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
        Me.WizardControl.Size = New System.Drawing.Size(484, 504)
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
        Me.GradientPanel.BorderSides = System.Windows.Forms.Border3DSide.Bottom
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
        Me.WizardContainer.Size = New System.Drawing.Size(484, 393)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Main
        '
        Me.Page_Main.BackEnabled = False
        Me.Page_Main.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Main.CancelOverFinish = False
        Me.Page_Main.Controls.Add(Me.KryptonPanel1)
        Me.Page_Main.FinishEnabled = False
        Me.Page_Main.HelpEnabled = False
        Me.Page_Main.HelpVisible = False
        Me.Page_Main.Location = New System.Drawing.Point(0, 0)
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(484, 393)
        Me.Page_Main.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.DataGridView)
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.KryptonPanel1.Size = New System.Drawing.Size(484, 393)
        Me.KryptonPanel1.TabIndex = 5
        '
        'DataGridView
        '
        Me.DataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView.GridStyles.Style = ComponentFactory.Krypton.Toolkit.DataGridViewStyle.Mixed
        Me.DataGridView.GridStyles.StyleBackground = ComponentFactory.Krypton.Toolkit.PaletteBackStyle.GridBackgroundSheet
        Me.DataGridView.Location = New System.Drawing.Point(0, 6)
        Me.DataGridView.Name = "DataGridView"
        Me.DataGridView.Size = New System.Drawing.Size(484, 256)
        Me.DataGridView.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 268)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.txtReplaceOrt)
        Me.GroupBox1.Panel.Controls.Add(Me.optForceDelete)
        Me.GroupBox1.Panel.Controls.Add(Me.optReplaceOrt)
        Me.GroupBox1.Size = New System.Drawing.Size(460, 116)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Bitte treffen Sie eine Auswahl"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtReplaceOrt
        '
        Me.txtReplaceOrt.AccessibleName = "Neuer Ort:"
        Me.txtReplaceOrt.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtReplaceOrt.AllowedChars = ""
        Me.txtReplaceOrt.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReplaceOrt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtReplaceOrt.BackGroundColor = System.Drawing.Color.Empty
        Me.txtReplaceOrt.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Points
        Me.txtReplaceOrt.ButtonImageUser = Nothing
        Me.txtReplaceOrt.ButtonTabStop = False
        Me.txtReplaceOrt.ButtonToolTip = "Neuen Ort auswählen..."
        Me.txtReplaceOrt.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtReplaceOrt.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.CancelEvent
        Me.txtReplaceOrt.ContextMenuInt = Nothing
        Me.txtReplaceOrt.DisplayMember = ""
        Me.txtReplaceOrt.DisplayText = ""
        Me.txtReplaceOrt.DropDownWidth = 80
        Me.txtReplaceOrt.EingabeToolTip = ""
        Me.txtReplaceOrt.Einheit = "Label1"
        Me.txtReplaceOrt.EinheitWidth = 30
        Me.txtReplaceOrt.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtReplaceOrt.FileDialog_FilterIndex = 1
        Me.txtReplaceOrt.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtReplaceOrt.FileDialog_ShowNewFolderButton = True
        Me.txtReplaceOrt.ForeColor = System.Drawing.Color.Coral
        Me.txtReplaceOrt.IsButtonEnabled = True
        Me.txtReplaceOrt.IsButtonVisible = True
        Me.txtReplaceOrt.IsCheckForDistinctValues = True
        Me.txtReplaceOrt.IsCheckForListItems = False
        Me.txtReplaceOrt.IsDisableEvents = False
        Me.txtReplaceOrt.IsEinheitVisible = False
        Me.txtReplaceOrt.IsLabelBold = False
        Me.txtReplaceOrt.IsLabelVisible = True
        Me.txtReplaceOrt.IsMultiLine = False
        Me.txtReplaceOrt.IsReadOnly = True
        Me.txtReplaceOrt.IsShowActiveBackColor = False
        Me.txtReplaceOrt.IsShowReadOnlyBackColor = True
        Me.txtReplaceOrt.IsSorted = True
        Me.txtReplaceOrt.IsUseAdjustWidthComboBox = True
        Me.txtReplaceOrt.Label = "Neuer Ort:"
        Me.txtReplaceOrt.LabelWidth = 100
        Me.txtReplaceOrt.Location = New System.Drawing.Point(22, 35)
        Me.txtReplaceOrt.Margin = New System.Windows.Forms.Padding(1)
        Me.txtReplaceOrt.MaxLength = 32767
        Me.txtReplaceOrt.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtReplaceOrt.Name = "txtReplaceOrt"
        Me.txtReplaceOrt.OLEDBConnection = Nothing
        Me.txtReplaceOrt.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtReplaceOrt.SelectOnFocus = True
        Me.txtReplaceOrt.SelectSQL = ""
        Me.txtReplaceOrt.Size = New System.Drawing.Size(425, 21)
        Me.txtReplaceOrt.TabIndex = 2
        Me.txtReplaceOrt.TagExt = Nothing
        Me.txtReplaceOrt.TextActiveBackColor = System.Drawing.Color.White
        Me.txtReplaceOrt.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtReplaceOrt.TextBackColor = System.Drawing.Color.White
        Me.txtReplaceOrt.TextBorderColor = Nothing
        Me.txtReplaceOrt.TextColor = System.Drawing.Color.Black
        Me.txtReplaceOrt.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(248, Byte), Integer))
        Me.txtReplaceOrt.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtReplaceOrt.Type = NORNERIO.Standard.Controls.Eingabe.eType.Textbox
        Me.txtReplaceOrt.Value = ""
        Me.txtReplaceOrt.ValueMember = ""
        '
        'optForceDelete
        '
        Me.optForceDelete.Location = New System.Drawing.Point(11, 60)
        Me.optForceDelete.Name = "optForceDelete"
        Me.optForceDelete.Size = New System.Drawing.Size(139, 20)
        Me.optForceDelete.TabIndex = 1
        Me.optForceDelete.Values.Text = "Ort trotzdem löschen"
        '
        'optReplaceOrt
        '
        Me.optReplaceOrt.Location = New System.Drawing.Point(11, 11)
        Me.optReplaceOrt.Name = "optReplaceOrt"
        Me.optReplaceOrt.Size = New System.Drawing.Size(89, 20)
        Me.optReplaceOrt.TabIndex = 0
        Me.optReplaceOrt.Values.Text = "Ort ersetzen"
        '
        'frmAssiDeleteOrt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 504)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiDeleteOrt"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ort löschen"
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
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents DataGridView As ComponentFactory.Krypton.Toolkit.KryptonDataGridView
    Friend WithEvents txtReplaceOrt As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents optForceDelete As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents optReplaceOrt As ComponentFactory.Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
End Class
