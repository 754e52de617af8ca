Imports NORNERIO.Standard
Imports NORNERIO.Standard.BaseClasses.Enums
Imports Syncfusion

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssiQueryDatumsbereich : Inherits ComponentFactory.Krypton.Toolkit.KryptonForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components?.Dispose()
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
        Me.GroupBox1 = New ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup()
        Me.txtDatumEnde = New NORNERIO.Standard.Controls.Eingabe()
        Me.txtDatumStart = New NORNERIO.Standard.Controls.Eingabe()
        Me.cboFilterField = New NORNERIO.Standard.Controls.Eingabe()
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
        CType(Me.GroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.Panel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'WizardControl
        '
        Me.WizardControl.BackButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.BackButton.Enabled = False
        Me.WizardControl.BackButton.Location = New System.Drawing.Point(220, 218)
        Me.WizardControl.BackButton.Name = "backButton"
        Me.WizardControl.BackButton.Text = "<< Back"
        Me.WizardControl.Banner = Me.PictureBox
        Me.WizardControl.BannerPanel = Me.GradientPanel
        Me.WizardControl.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.WizardControl.CancelButton.Location = New System.Drawing.Point(140, 218)
        Me.WizardControl.CancelButton.Name = "cancelButton"
        Me.WizardControl.CancelButton.Text = "Cancel"
        Me.WizardControl.Controls.Add(Me.WizardContainer)
        Me.WizardControl.Controls.Add(Me.GradientPanel)
        Me.WizardControl.Description = Me.lblDescription
        Me.WizardControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WizardControl.FinishButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.FinishButton.Location = New System.Drawing.Point(375, 218)
        Me.WizardControl.FinishButton.Name = "finishButton"
        Me.WizardControl.FinishButton.Text = "Finish"
        Me.WizardControl.GridBagLayout.ContainerControl = Me.WizardControl
        Me.WizardControl.HelpButton.Enabled = False
        Me.WizardControl.HelpButton.Location = New System.Drawing.Point(494, 359)
        Me.WizardControl.HelpButton.Name = "helpButton"
        Me.WizardControl.HelpButton.Text = "Help"
        Me.WizardControl.HelpButton.Visible = False
        Me.WizardControl.Location = New System.Drawing.Point(0, 0)
        Me.WizardControl.Name = "WizardControl"
        Me.WizardControl.NextButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.WizardControl.NextButton.Location = New System.Drawing.Point(295, 218)
        Me.WizardControl.NextButton.Name = "nextButton"
        Me.WizardControl.NextButton.Text = "Next >>"
        Me.WizardControl.SelectedWizardPage = Me.Page_Main
        Me.WizardControl.Size = New System.Drawing.Size(455, 246)
        Me.WizardControl.TabIndex = 0
        Me.WizardControl.Title = Me.lblTitle
        Me.WizardControl.WizardPageContainer = Me.WizardContainer
        Me.WizardControl.WizardPages = New Syncfusion.Windows.Forms.Tools.WizardControlPage() {Me.Page_Main}
        '
        'PictureBox
        '
        Me.PictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox.Location = New System.Drawing.Point(384, 4)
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
        Me.GradientPanel.Size = New System.Drawing.Size(455, 70)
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
        Me.lblDescription.Size = New System.Drawing.Size(351, 26)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "This is the description of the Wizard Page."
        '
        'WizardContainer
        '
        Me.WizardContainer.Controls.Add(Me.Page_Main)
        Me.WizardContainer.Location = New System.Drawing.Point(0, 70)
        Me.WizardContainer.Name = "WizardContainer"
        Me.WizardContainer.Size = New System.Drawing.Size(455, 135)
        Me.WizardContainer.TabIndex = 1
        '
        'Page_Main
        '
        Me.Page_Main.BackEnabled = False
        Me.Page_Main.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Page_Main.CancelOverFinish = False
        Me.Page_Main.Controls.Add(Me.KryptonPanel1)
        Me.Page_Main.HelpEnabled = False
        Me.Page_Main.HelpVisible = False
        Me.Page_Main.Location = New System.Drawing.Point(0, 0)
        Me.Page_Main.Name = "Page_Main"
        Me.Page_Main.Size = New System.Drawing.Size(455, 135)
        Me.Page_Main.TabIndex = 0
        '
        'KryptonPanel1
        '
        Me.KryptonPanel1.Controls.Add(Me.GroupBox1)
        Me.KryptonPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.KryptonPanel1.Location = New System.Drawing.Point(0, 0)
        Me.KryptonPanel1.Name = "KryptonPanel1"
        Me.KryptonPanel1.PanelBackStyle = CType(19, ComponentFactory.Krypton.Toolkit.PaletteBackStyle)
        Me.KryptonPanel1.Size = New System.Drawing.Size(455, 135)
        Me.KryptonPanel1.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.HeaderStylePrimary = ComponentFactory.Krypton.Toolkit.HeaderStyle.Secondary
        Me.GroupBox1.HeaderVisibleSecondary = False
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'GroupBox1.Panel
        '
        Me.GroupBox1.Panel.Controls.Add(Me.txtDatumEnde)
        Me.GroupBox1.Panel.Controls.Add(Me.txtDatumStart)
        Me.GroupBox1.Panel.Controls.Add(Me.cboFilterField)
        Me.GroupBox1.Size = New System.Drawing.Size(431, 126)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.ValuesPrimary.Heading = "Filterkriterien"
        Me.GroupBox1.ValuesPrimary.Image = Nothing
        '
        'txtDatumEnde
        '
        Me.txtDatumEnde.AccessibleName = "Enddatum"
        Me.txtDatumEnde.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumEnde.AllowedChars = "0123456789."
        Me.txtDatumEnde.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtDatumEnde.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumEnde.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumEnde.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumEnde.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumEnde.ButtonImageUser = Nothing
        Me.txtDatumEnde.ButtonTabStop = False
        Me.txtDatumEnde.ButtonToolTip = "Enddatum auswählen ..."
        Me.txtDatumEnde.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumEnde.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDatumEnde.ContextMenuInt = Nothing
        Me.txtDatumEnde.DisplayMember = ""
        Me.txtDatumEnde.DisplayText = ""
        Me.txtDatumEnde.DropDownWidth = 80
        Me.txtDatumEnde.EingabeToolTip = ""
        Me.txtDatumEnde.Einheit = "Label1"
        Me.txtDatumEnde.EinheitWidth = 30
        Me.txtDatumEnde.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumEnde.FileDialog_FilterIndex = 1
        Me.txtDatumEnde.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumEnde.FileDialog_ShowNewFolderButton = True
        Me.txtDatumEnde.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumEnde.IsButtonEnabled = True
        Me.txtDatumEnde.IsButtonVisible = True
        Me.txtDatumEnde.IsCheckForDistinctValues = True
        Me.txtDatumEnde.IsCheckForListItems = False
        Me.txtDatumEnde.IsDisableEvents = False
        Me.txtDatumEnde.IsEinheitVisible = False
        Me.txtDatumEnde.IsLabelBold = False
        Me.txtDatumEnde.IsLabelVisible = True
        Me.txtDatumEnde.IsMultiLine = False
        Me.txtDatumEnde.IsReadOnly = False
        Me.txtDatumEnde.IsShowActiveBackColor = False
        Me.txtDatumEnde.IsShowReadOnlyBackColor = True
        Me.txtDatumEnde.IsSorted = True
        Me.txtDatumEnde.IsUseAdjustWidthComboBox = True
        Me.txtDatumEnde.Label = "Enddatum"
        Me.txtDatumEnde.LabelWidth = 120
        Me.txtDatumEnde.Location = New System.Drawing.Point(11, 69)
        Me.txtDatumEnde.MaxLength = 10
        Me.txtDatumEnde.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumEnde.Name = "txtDatumEnde"
        Me.txtDatumEnde.OLEDBConnection = Nothing
        Me.txtDatumEnde.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumEnde.SelectOnFocus = True
        Me.txtDatumEnde.SelectSQL = ""
        Me.txtDatumEnde.Size = New System.Drawing.Size(408, 21)
        Me.txtDatumEnde.TabIndex = 2
        Me.txtDatumEnde.TagExt = Nothing
        Me.txtDatumEnde.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumEnde.TextBackColor = System.Drawing.Color.White
        Me.txtDatumEnde.TextBorderColor = Nothing
        Me.txtDatumEnde.TextColor = System.Drawing.Color.Black
        Me.txtDatumEnde.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtDatumEnde.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumEnde.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumEnde.Value = ""
        Me.txtDatumEnde.ValueMember = ""
        '
        'txtDatumStart
        '
        Me.txtDatumStart.AccessibleName = "Startdatum"
        Me.txtDatumStart.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.txtDatumStart.AllowedChars = "0123456789."
        Me.txtDatumStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtDatumStart.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatumStart.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.txtDatumStart.BackGroundColor = System.Drawing.Color.Empty
        Me.txtDatumStart.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.txtDatumStart.ButtonImageUser = Nothing
        Me.txtDatumStart.ButtonTabStop = False
        Me.txtDatumStart.ButtonToolTip = "Startdatum auswählen ..."
        Me.txtDatumStart.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.txtDatumStart.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.txtDatumStart.ContextMenuInt = Nothing
        Me.txtDatumStart.DisplayMember = ""
        Me.txtDatumStart.DisplayText = ""
        Me.txtDatumStart.DropDownWidth = 80
        Me.txtDatumStart.EingabeToolTip = ""
        Me.txtDatumStart.Einheit = "Label1"
        Me.txtDatumStart.EinheitWidth = 30
        Me.txtDatumStart.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.txtDatumStart.FileDialog_FilterIndex = 1
        Me.txtDatumStart.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.txtDatumStart.FileDialog_ShowNewFolderButton = True
        Me.txtDatumStart.ForeColor = System.Drawing.Color.Coral
        Me.txtDatumStart.IsButtonEnabled = True
        Me.txtDatumStart.IsButtonVisible = True
        Me.txtDatumStart.IsCheckForDistinctValues = True
        Me.txtDatumStart.IsCheckForListItems = False
        Me.txtDatumStart.IsDisableEvents = False
        Me.txtDatumStart.IsEinheitVisible = False
        Me.txtDatumStart.IsLabelBold = False
        Me.txtDatumStart.IsLabelVisible = True
        Me.txtDatumStart.IsMultiLine = False
        Me.txtDatumStart.IsReadOnly = False
        Me.txtDatumStart.IsShowActiveBackColor = False
        Me.txtDatumStart.IsShowReadOnlyBackColor = True
        Me.txtDatumStart.IsSorted = True
        Me.txtDatumStart.IsUseAdjustWidthComboBox = True
        Me.txtDatumStart.Label = "Startdatum"
        Me.txtDatumStart.LabelWidth = 120
        Me.txtDatumStart.Location = New System.Drawing.Point(11, 42)
        Me.txtDatumStart.MaxLength = 10
        Me.txtDatumStart.MinimumSize = New System.Drawing.Size(0, 21)
        Me.txtDatumStart.Name = "txtDatumStart"
        Me.txtDatumStart.OLEDBConnection = Nothing
        Me.txtDatumStart.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.txtDatumStart.SelectOnFocus = True
        Me.txtDatumStart.SelectSQL = ""
        Me.txtDatumStart.Size = New System.Drawing.Size(408, 21)
        Me.txtDatumStart.TabIndex = 1
        Me.txtDatumStart.TagExt = Nothing
        Me.txtDatumStart.TextActiveBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatumStart.TextBackColor = System.Drawing.Color.White
        Me.txtDatumStart.TextBorderColor = Nothing
        Me.txtDatumStart.TextColor = System.Drawing.Color.Black
        Me.txtDatumStart.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.txtDatumStart.TextReadOnlyColor = System.Drawing.Color.Black
        Me.txtDatumStart.Type = NORNERIO.Standard.Controls.Eingabe.eType.Datum
        Me.txtDatumStart.Value = ""
        Me.txtDatumStart.ValueMember = ""
        '
        'cboFilterField
        '
        Me.cboFilterField.AccessibleName = "Datenfeld"
        Me.cboFilterField.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
        Me.cboFilterField.AllowedChars = ""
        Me.cboFilterField.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboFilterField.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboFilterField.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cboFilterField.BackGroundColor = System.Drawing.Color.Empty
        Me.cboFilterField.ButtonImage = NORNERIO.Standard.Controls.Eingabe.eButtonImage.Standard
        Me.cboFilterField.ButtonImageUser = Nothing
        Me.cboFilterField.ButtonTabStop = False
        Me.cboFilterField.ButtonToolTip = ""
        Me.cboFilterField.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cboFilterField.CheckListItemsMode = NORNERIO.Standard.Controls.Eingabe.eCheckListItemsMode.kein_Check
        Me.cboFilterField.ContextMenuInt = Nothing
        Me.cboFilterField.DisplayMember = ""
        Me.cboFilterField.DisplayText = ""
        Me.cboFilterField.DropDownWidth = 80
        Me.cboFilterField.EingabeToolTip = ""
        Me.cboFilterField.Einheit = "Label1"
        Me.cboFilterField.EinheitWidth = 30
        Me.cboFilterField.FileDialog_FileFilter = "Alle Dateien|*.*"
        Me.cboFilterField.FileDialog_FilterIndex = 1
        Me.cboFilterField.FileDialog_FolderBrowserDescription = "Bitte wählen Sie ein Verzeichnis aus."
        Me.cboFilterField.FileDialog_ShowNewFolderButton = True
        Me.cboFilterField.ForeColor = System.Drawing.Color.Coral
        Me.cboFilterField.IsButtonEnabled = True
        Me.cboFilterField.IsButtonVisible = False
        Me.cboFilterField.IsCheckForDistinctValues = True
        Me.cboFilterField.IsCheckForListItems = False
        Me.cboFilterField.IsDisableEvents = False
        Me.cboFilterField.IsEinheitVisible = False
        Me.cboFilterField.IsLabelBold = False
        Me.cboFilterField.IsLabelVisible = True
        Me.cboFilterField.IsMultiLine = False
        Me.cboFilterField.IsReadOnly = False
        Me.cboFilterField.IsShowActiveBackColor = False
        Me.cboFilterField.IsShowReadOnlyBackColor = True
        Me.cboFilterField.IsSorted = True
        Me.cboFilterField.IsUseAdjustWidthComboBox = True
        Me.cboFilterField.Label = "Datenfeld"
        Me.cboFilterField.LabelWidth = 120
        Me.cboFilterField.Location = New System.Drawing.Point(11, 15)
        Me.cboFilterField.MaxLength = 0
        Me.cboFilterField.MinimumSize = New System.Drawing.Size(0, 21)
        Me.cboFilterField.Name = "cboFilterField"
        Me.cboFilterField.OLEDBConnection = Nothing
        Me.cboFilterField.Scrollbars = System.Windows.Forms.ScrollBars.None
        Me.cboFilterField.SelectOnFocus = True
        Me.cboFilterField.SelectSQL = ""
        Me.cboFilterField.Size = New System.Drawing.Size(408, 21)
        Me.cboFilterField.TabIndex = 0
        Me.cboFilterField.TagExt = Nothing
        Me.cboFilterField.TextActiveBackColor = System.Drawing.Color.White
        Me.cboFilterField.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.cboFilterField.TextBackColor = System.Drawing.Color.White
        Me.cboFilterField.TextBorderColor = Nothing
        Me.cboFilterField.TextColor = System.Drawing.Color.Black
        Me.cboFilterField.TextReadOnlyBackColor = System.Drawing.Color.FromArgb(CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer), CType(CType(248,Byte),Integer))
        Me.cboFilterField.TextReadOnlyColor = System.Drawing.Color.Black
        Me.cboFilterField.Type = NORNERIO.Standard.Controls.Eingabe.eType.DropDownList
        Me.cboFilterField.Value = ""
        Me.cboFilterField.ValueMember = ""
        '
        'frmAssiQueryDatumsbereich
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 246)
        Me.Controls.Add(Me.WizardControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAssiQueryDatumsbereich"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiBaseCS"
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
        CType(Me.GroupBox1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.Panel.ResumeLayout(False)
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
    Friend WithEvents cboFilterField As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents GroupBox1 As ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents KryptonPanel1 As ComponentFactory.Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtDatumEnde As NORNERIO.Standard.Controls.Eingabe
    Friend WithEvents txtDatumStart As NORNERIO.Standard.Controls.Eingabe
End Class
